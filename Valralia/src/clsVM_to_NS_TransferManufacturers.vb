' Synchronises manufacturers and sub-brands between Netsuite custom records and the website's
' MySQL tables. RunFunction sets the order: an optional website-to-Netsuite pass that creates
' Netsuite records for website manufacturers whose external_id is 0, then a Netsuite-to-website
' pass for manufacturers, then one for sub-brands. Each Netsuite-to-website pass fetches only
' active records flagged as modified and writes each one into the website database. Manufacturers
' also hand their logo and thumbnail files, with a shared FTP connection, to
' TransferNetsuiteImage. After each record is stored, the modified flag is cleared and the website
' id is written back as the record's externalId. All passes share the global MYSQLDB, the cancel
' flag bolGlobalCancel and the progress window, and a NetsuiteFailure from an earlier pass stops
' the later ones.
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.Common
Imports RalleBex.Tables
Imports RalleBex.Tables.NetsuiteTables
Imports RalleBex

Public Class clsVM_to_NS_TransferManufacturers
    Inherits clsTransferManufacturers

    Public Sub New()
        ' The base-class record is created here so that NetsuiteToVirtuemartManufacturers can bind
        ' it to MYSQLDB and use its GetDataRecords call to check that the website database is
        ' reachable before it queries Netsuite.
        DatabaseManufacturerRecord = New VM2_Manufacturer()
    End Sub

    Public Overrides ReadOnly Property IsEnabled As Boolean
        Get
            ' The transfer is switched on or off only by the enable_manufacturers option. The
            ' sub-options inside RunFunction then choose which directions run.
            Return modTransfer.VALRALIA_OPTIONS.Transfers.enable_manufacturers
        End Get
    End Property

    Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As IxraVel.TransferStatus
        Try
            Dim lngTransferResult = IxraVel.TransferStatus.Success

            ' The website-to-Netsuite pass runs first, and only when manufacturers_to_netsuite is
            ' set. Running it first lets manufacturers created on the website get Netsuite records
            ' before the reverse pass reads from Netsuite.
            If modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.manufacturers_to_netsuite Then
                lngTransferResult = VirtuemartManufacturersToNetsuite(pwProgressWindow)
            End If

            Dim TransferResult As IxraVel.TransferStatus

            ' A NetsuiteFailure from the previous pass skips this one. Any other result besides
            ' Success, including the -1 that the Netsuite-to-website methods return when no record
            ' failed, replaces the running status.
            If lngTransferResult <> IxraVel.TransferStatus.NetsuiteFailure Then
                'Transfer Netsuite Manufacturers to VM
                TransferResult = NetsuiteToVirtuemartManufacturers(pwProgressWindow)
                If TransferResult <> IxraVel.TransferStatus.Success Then
                    lngTransferResult = TransferResult
                End If
            End If

            ' This check also sees a failure from the manufacturer pass above. So sub-brands are
            ' transferred only when neither earlier pass ended in NetsuiteFailure.
            If lngTransferResult <> IxraVel.TransferStatus.NetsuiteFailure Then
                'Transfer Netsuite SubBrands to VM
                TransferResult = NetsuiteToVirtuemartSubBrands(pwProgressWindow)
                If TransferResult <> IxraVel.TransferStatus.Success Then
                    lngTransferResult = TransferResult
                End If
            End If

            RunFunction = lngTransferResult

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferManufacturers", "RunFunction", RalleBex.ErrorSeverity.Moderate, "Unhandled Error")
            ' Returning Nothing from a function typed as an enum yields the enum's zero value.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies changed Netsuite manufacturers to the website. It checks the website table, searches
    ''' Netsuite for active records flagged custrecord_mf_modified, opens one FTP connection, and
    ''' then passes each record to AddNetsuiteItemToVirtuemart while counting successes, failures
    ''' and skips in the progress window.
    ''' </summary>
    Public Overridable Function NetsuiteToVirtuemartManufacturers(ByRef pwProgressWindow As RalleBex.ProgressWindow) As IxraVel.TransferStatus
        Try
            Dim mycls_MYSQLNetConnect As New clsMYSQLNetConnection()
            Dim nsManufacturersTable As New NetsuiteManufacturer()
            Dim FTPFileControl As New clsFTP()

            ' -1 marks that no record has failed yet. It is returned unchanged when every record
            ' succeeds.
            Dim lngReturnCode As IxraVel.TransferStatus = -1
            Dim nsManufacturers As List(Of CustomRecord)

            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Transfer Manufacturers"
            pwProgressWindow.ProcessTask.Text = "Loading Manufacturers From Netsuite"
            pwProgressWindow.ProcessImage.Image = My.Resources.transfer_manufacturers
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left

            ' MYSQLDB must be bound before it is given to the record. The GetDataRecords call that
            ' follows is used only as a reachability check, and a Nothing result aborts before any
            ' Netsuite traffic.
            Call mycls_MYSQLNetConnect.BindDB(MYSQLDB)

            DatabaseManufacturerRecord._ConnectedDatabase = MYSQLDB

            If DatabaseManufacturerRecord.GetDataRecords() Is Nothing Then
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Moderate, "Unable to retrieve manufacturer list from the website, cannot transfer Manufacturers.")
                Return IxraVel.TransferStatus.NetsuiteFailure
            End If

            ' Cancelling at this point reports Success, so RunFunction still goes on to the
            ' sub-brand check, which then sees the cancel flag itself.
            If bolGlobalCancel Then Return IxraVel.TransferStatus.Success

            Try
                nsManufacturersTable._NetSuiteConnection = NETSUITE_CONNECTION

                Dim manufacturerSearch = New CustomRecordSearchBasic()

                ' These two filters select only active records whose custrecord_mf_modified flag
                ' is True. AddNetsuiteItemToVirtuemart clears that flag after a successful store,
                ' so the next run picks up only records changed since then.
                manufacturerSearch.isInactive = New SearchBooleanField()
                manufacturerSearch.isInactive.searchValue = False
                manufacturerSearch.isInactive.searchValueSpecified = True

                Dim ModifiedFilter As New SearchBooleanCustomField
                ModifiedFilter.scriptId = "custrecord_mf_modified"
                ModifiedFilter.searchValueSpecified = True
                ModifiedFilter.searchValue = True

                manufacturerSearch.customFieldList = New SearchCustomField() {ModifiedFilter}

                ' The custom record type to search comes from the mf_custom_record_id option. The
                ' same id is used as recType when the website-to-Netsuite pass creates records.
                nsManufacturersTable.manufacturer_list_internal_id = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_custom_record_id
                nsManufacturers = nsManufacturersTable.getManufacturers(manufacturerSearch, False)
                If IsNothing(nsManufacturers) Then
                    _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Moderate, "Unable to retrieve custom list from Netsuite, cannot transfer Manufacturers")
                    Return IxraVel.TransferStatus.NetsuiteFailure
                End If

                ' An empty result is a normal outcome. It returns Success before the progress bar
                ' is set up or the FTP server is contacted.
                If nsManufacturers.Count = 0 Then Return IxraVel.TransferStatus.Success

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Moderate, "Unable to retrieve custom list from Netsuite, cannot transfer Manufacturers")
                Return IxraVel.TransferStatus.NetsuiteFailure
            End Try

            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                ' The bar's maximum is the number of fetched records, inactive ones included,
                ' because those are counted as skipped in the loop below.
                .Maximum = nsManufacturers.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
            End With

            If nsManufacturers Is Nothing = False Then
                'Connect to the FTP servers
                Try
                    ' One FTP session is opened for the whole batch and passed to every
                    ' AddNetsuiteItemToVirtuemart call. A failed connect aborts the pass before
                    ' any record is written.
                    With FTPFileControl
                        .hostname = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_host
                        .username = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_username
                        .password = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_password
                        .port = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_port
                        .Passive = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Current.FTP.use_passive
                        Call .Connect()
                        If Not .IsConnected Then
                            _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Moderate, "Unable to connect to FTP server: " & .LastErrorText)
                            Return IxraVel.TransferStatus.NetsuiteFailure
                        End If
                    End With
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Moderate, "Unable to connect to FTP server: ")
                    Return IxraVel.TransferStatus.NetsuiteFailure
                End Try


                For Each nsManufacturer In nsManufacturers
                    If bolGlobalCancel Then Return IxraVel.TransferStatus.Success

                    ' The search already excludes inactive records, so this branch only counts any
                    ' that come back anyway as skipped.
                    If nsManufacturer.isInactive = False Then
                        ' Any result other than NetsuiteFailure, including the -1 "nothing failed"
                        ' value and Success, counts as a success.
                        Select Case AddNetsuiteItemToVirtuemart(nsManufacturer, MYSQLDB, nsManufacturersTable, FTPFileControl)
                            Case Is <> IxraVel.TransferStatus.NetsuiteFailure
                                pwProgressWindow.Succeeded += 1
                            Case Else
                                pwProgressWindow.Failed += 1
                                lngReturnCode = IxraVel.TransferStatus.NetsuiteFailure
                        End Select
                    Else
                        pwProgressWindow.Skipped += 1
                    End If

                    ' DoEvents lets the window repaint and lets a click on cancel set
                    ' bolGlobalCancel, which is checked at the top of each iteration.
                    Application.DoEvents()
                Next

            Else
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferPricing", "AddNetsuitePrice", RalleBex.ErrorSeverity.Moderate, "Unable to transfer Manufacturers.  We didn't manage to retrieve the list from Netsuite.")
                Return IxraVel.TransferStatus.NetsuiteFailure
            End If


            ' One failed record turns the whole pass into NetsuiteFailure, which makes RunFunction
            ' skip the sub-brand pass.
            If pwProgressWindow.Failed > 0 Then
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferPricing", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Critical, "Unhandled Error")
                Return IxraVel.TransferStatus.NetsuiteFailure

            Else
                Return lngReturnCode
            End If


        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferPricing", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Moderate, "Unhandled Error")
            Return IxraVel.TransferStatus.NetsuiteFailure
        End Try
    End Function

    ''' <summary>
    ''' Builds or updates one website manufacturer from a Netsuite custom record. It transfers the
    ''' logo and thumbnail, stores the row, and then clears the Netsuite modified flag and writes
    ''' the website id back. Any step failure gives NetsuiteFailure. When an image step fails, the
    ''' row is still stored but the flag stays set, so the record is fetched again on the next run.
    ''' </summary>
    Protected Function AddNetsuiteItemToVirtuemart(nsManufacturer As CustomRecord, ByRef mysqldb As Tables.clsDatabase, ByRef NetSuiteMF As NetsuiteManufacturer, ByRef MyFTPControl As clsFTP) As IxraVel.TransferStatus
        Try
            Dim virtuemartManufacturer As New VM2_Manufacturer()
            ' When add_date_to_slug is on, the slug gets "-" and the value clCommon.ToUnixTime
            ' returns for the current time appended after the cleaned name. The slug is set
            ' through CallByName, so the property is resolved by name at run time.
            Dim bolAddDateToSlug As Boolean = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.add_date_to_slug
            Dim returnCode As IxraVel.TransferStatus = -1


            'Set the SLUG
            If bolAddDateToSlug Then
                Call CallByName(virtuemartManufacturer, "slug", CallType.Set, modTransfer.CleanURL(nsManufacturer.name.ToString) & "-" & clCommon.ToUnixTime(Now.ToString))
            Else
                Call CallByName(virtuemartManufacturer, "slug", CallType.Set, modTransfer.CleanURL(nsManufacturer.name.ToString))
            End If

            With virtuemartManufacturer
                ._ConnectedDatabase = mysqldb
                ' The Netsuite externalId holds the website id written back by earlier runs. For
                ' example, "15" selects row 15. Val turns a missing or non-numeric value into 0,
                ' and the code then looks up a row whose external_id equals the Netsuite
                ' internalId. If both give 0, the record is treated as new and created_on is set.
                .virtuemart_manufacturer_id = Val(nsManufacturer.externalId)
                If .virtuemart_manufacturer_id = 0 Then .virtuemart_manufacturer_id = .GetIDByField(nsManufacturer.internalId, "external_id")
                If .virtuemart_manufacturer_id = 0 Then .created_on = Now
                .mf_name = nsManufacturer.name
                ' The custrecord_mf_published checkbox becomes the website's "Y"/"N" publish flag.
                If Not getNSCustomValue(nsManufacturer, "custrecord_mf_published") Then
                    .publish = "N"
                Else
                    .publish = "Y"
                End If
                .mf_url = getNSCustomValue(nsManufacturer, "custrecord_mf_web_url")
                .modified_on = Now
                ' HtmlDecode turns entities such as &amp; back into plain characters before
                ' storing.
                .mf_desc = System.Web.HttpUtility.HtmlDecode(getNSCustomValue(nsManufacturer, "custrecord_mf_description"))
                .mf_subtitle = System.Web.HttpUtility.HtmlDecode(getNSCustomValue(nsManufacturer, "custrecord_mf_subtitle"))
                .customlistid = nsManufacturer.internalId
                .customtitle = getNSCustomValue(nsManufacturer, "custrecord_mf_website_page_title")
                .metakey = getNSCustomValue(nsManufacturer, "custrecord_mf_website_search_keywords")
                .metadesc = getNSCustomValue(nsManufacturer, "custrecord_mf_website_metatag_desc")
                .external_id = nsManufacturer.internalId


                ' The logo field is a record reference whose internalId names a Netsuite file.
                ' Images are handled only when a logo exists, and the thumbnail falls back to the
                ' logo file when its field is empty. Without a logo, no media or extra links are
                ' created.
                Dim objMFLogoCus = getNSCustomValue(nsManufacturer, "custrecord_mf_logo")
                Dim objMFThumbCus = getNSCustomValue(nsManufacturer, "custrecord_mf_thumbnail")
                Dim netsuiteConnection As New NetsuiteTables.NetsuiteFile
                If Not IsNothing(objMFLogoCus) Then
                    'the field comes as a recordRef

                    netsuiteConnection._NetSuiteConnection = NETSUITE_CONNECTION

                    Dim nsImageLogoItem As File = netsuiteConnection.getFileItem(objMFLogoCus.internalId)
                    Dim nsImageThumbItem As File = Nothing
                    If Not IsNothing(objMFThumbCus) Then
                        nsImageThumbItem = netsuiteConnection.getFileItem(objMFThumbCus.internalId)
                    Else
                        nsImageThumbItem = nsImageLogoItem
                    End If

                    ' The upload target is the FTP remote root plus the product image path with
                    ' "product" changed to "manufacturer". For example, "/www/" and
                    ' "images/product" give "/www/images/manufacturer", and a trailing "/" is then
                    ' added if missing.
                    Dim image_path As String = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.ftp_remote_path & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.web_image_path.Replace("product", "manufacturer")
                    If clCommon.Right(image_path, 1) <> "/" Then image_path &= "/"

                    Dim imageExtension As String = ""
                    Dim reduced_image_path As String
                    ' The extension is taken from the thumbnail's file type: PNG gives ".png" and
                    ' every other type gives ".jpg". The same name is then used for both the logo
                    ' and the thumbnail.
                    Select Case nsImageThumbItem.fileType
                        Case MediaType._PNGIMAGE
                            imageExtension = ".png"
                        Case Else
                            imageExtension = ".jpg"
                    End Select

                    reduced_image_path = CleanURL(.mf_name.ToString).Replace(".", "_") & imageExtension


                    If Not TransferNetsuiteImage(nsImageLogoItem, nsImageThumbItem, MyFTPControl, image_path, _LogErrors, False, reduced_image_path) Then
                        returnCode = IxraVel.TransferStatus.NetsuiteFailure
                    End If

                    ' The media links use the web-relative path without the FTP remote root, so
                    ' the path is rebuilt here from web_image_path alone.
                    image_path = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.web_image_path.Replace("product", "manufacturer")
                    If clCommon.Right(image_path, 1) <> "/" Then image_path &= "/"

                    ' The media link and extra links are made only if the image transfer did not
                    ' fail. Either failure logs a warning and marks the record as failed.
                    If returnCode = -1 Then
                        If Not .CreateMediaLink(image_path & reduced_image_path, image_path & "resized/" & reduced_image_path.Replace(".", "_r."), .mf_name.ToLower.Replace(" ", "_")) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.Warning, "Unable to create link to media for manufacturer (Manufacturer: " & .virtuemart_manufacturer_id & ")")
                            returnCode = IxraVel.TransferStatus.NetsuiteFailure
                        End If

                        If Not .CreateExtraLinks(.virtuemart_manufacturer_id, nsManufacturer) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.Warning, "Unable to create extra links for manufacturer (Manufacturer: " & .virtuemart_manufacturer_id & ")")
                            returnCode = IxraVel.TransferStatus.NetsuiteFailure
                        End If
                    End If
                End If
            End With

            ' A failed Store returns NetsuiteFailure without touching Netsuite, so the modified
            ' flag stays set and the record is retried on the next run.
            If virtuemartManufacturer.Store() Then
                If returnCode = -1 Then
                    'Update the modified filter
                    Dim mfToUpdate As New CustomRecord
                    mfToUpdate.externalId = virtuemartManufacturer.virtuemart_manufacturer_id
                    mfToUpdate.internalId = nsManufacturer.internalId
                    mfToUpdate.recType = nsManufacturer.recType

                    Dim ModifiedFilter As New BooleanCustomFieldRef
                    ModifiedFilter.scriptId = "custrecord_mf_modified"
                    ModifiedFilter.value = False
                    mfToUpdate.customFieldList = New CustomFieldRef() {ModifiedFilter}

                    Dim writeResults As WriteResponse
                    Dim LoopCount As Integer = 0
' The label and GoTo form a retry loop. While LoopCount is 0, 1 or 2 and HandleNetsuiteError
' accepts the message, the update is repeated, which allows up to four attempts in total. Because
' And does not short-circuit, HandleNetsuiteError is also called on the final failure.
writeAgain_NSCustomRecord:
                    Try
                        writeResults = NETSUITE_CONNECTION.RunUpdate(mfToUpdate)

                    Catch ex As Exception
                        If LoopCount <= 2 And modTransfer.clNSErrorHandler.HandleNetsuiteError(ex.Message) Then
                            LoopCount = LoopCount + 1
                            GoTo writeAgain_NSCustomRecord

                        Else
                            _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.Critical, "Unhandled Error")
                            Return IxraVel.TransferStatus.NetsuiteFailure
                        End If
                    End Try

                    'Investigate the result
                    If writeResults.status.isSuccess Then
                        ' returnCode is still -1 here, because this branch is reached only when no
                        ' earlier step failed.
                        Return returnCode
                    Else
                        _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Moderate, "The record was added in the website, but the External ID was not updated in the website, (InternalID: " & nsManufacturer.internalId & ")", "InternalID: " & nsManufacturer.internalId)
                        Return IxraVel.TransferStatus.NetsuiteFailure
                    End If
                Else
                    Return returnCode
                End If

            Else
                Return IxraVel.TransferStatus.NetsuiteFailure
            End If

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferManufacturers", "AddNetsuiteItemToVirtuemart", RalleBex.ErrorSeverity.Moderate, "Unhandled Error", "Internal ID: " & nsManufacturer.internalId)
            Return IxraVel.TransferStatus.NetsuiteFailure
        End Try
    End Function


    ''' <summary>
    ''' Copies changed Netsuite sub-brand records into the website's custom-value table under the
    ''' custom id set in mf_subbrand_external_id. It follows the same flow as the manufacturer pass,
    ''' but only active records flagged custrecord_item_sub_brand_modified are fetched, and no FTP
    ''' connection is opened.
    ''' </summary>
    Public Overridable Function NetsuiteToVirtuemartSubBrands(ByRef pwProgressWindow As RalleBex.ProgressWindow) As IxraVel.TransferStatus
        Try
            Dim mycls_MYSQLNetConnect As New clsMYSQLNetConnection()
            Dim nsSubBrandTable As New NetsuiteTables.NetsuiteSubBrand()
            Dim FTPFileControl As New clsFTP()

            Dim lngReturnCode As IxraVel.TransferStatus = -1
            Dim nsSubBrands As List(Of CustomRecord)

            pwProgressWindow.Reset()
            pwProgressWindow.ProcessName.Text = "Transfer Sub Brands"
            pwProgressWindow.ProcessTask.Text = "Loading Sub Brands From Netsuite"
            pwProgressWindow.ProcessImage.Image = My.Resources.transfer_manufacturers
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left

            Call mycls_MYSQLNetConnect.BindDB(MYSQLDB)

            ' Reading the custom values for the configured custom id serves as the reachability
            ' check for the website table. A Nothing result aborts the pass.
            If (New VM2_CustomsforAllValues With {._ConnectedDatabase = MYSQLDB}).GetDataRecords(" WHERE virtuemart_custom_id = " & Val(modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_subbrand_external_id)) Is Nothing Then
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartSubBrands", RalleBex.ErrorSeverity.Moderate, "Unable to retrieve manufacturer list from the website, cannot transfer Manufacturers.")
                Return IxraVel.TransferStatus.NetsuiteFailure
            End If

            If bolGlobalCancel Then Return IxraVel.TransferStatus.Success

            Try
                nsSubBrandTable._NetSuiteConnection = NETSUITE_CONNECTION

                Dim manufacturerSearch = New CustomRecordSearchBasic()

                manufacturerSearch.isInactive = New SearchBooleanField()
                manufacturerSearch.isInactive.searchValue = False
                manufacturerSearch.isInactive.searchValueSpecified = True

                Dim ModifiedFilter As New SearchBooleanCustomField
                ModifiedFilter.scriptId = "custrecord_item_sub_brand_modified"
                ModifiedFilter.searchValueSpecified = True
                ModifiedFilter.searchValue = True

                manufacturerSearch.customFieldList = New SearchCustomField() {ModifiedFilter}

                nsSubBrandTable.SubBrand_list_internal_id = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_subbrand_internal_id
                nsSubBrands = nsSubBrandTable.getSubBrands(manufacturerSearch, False)
                If IsNothing(nsSubBrands) Then
                    _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartSubBrands", RalleBex.ErrorSeverity.Moderate, "Unable to retrieve custom list from Netsuite, cannot transfer Manufacturers")
                    Return IxraVel.TransferStatus.NetsuiteFailure
                End If

                ' An empty result returns Success before the progress bar is touched.
                If nsSubBrands.Count = 0 Then Return IxraVel.TransferStatus.Success

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartSubBrands", RalleBex.ErrorSeverity.Moderate, "Unable to retrieve custom list from Netsuite, cannot transfer Manufacturers")
                Return IxraVel.TransferStatus.NetsuiteFailure
            End Try

            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = nsSubBrands.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
            End With

            If nsSubBrands Is Nothing = False Then

                For Each nsSubBrand In nsSubBrands
                    If bolGlobalCancel Then Return IxraVel.TransferStatus.Success

                    If nsSubBrand.isInactive = False Then
                        ' The FTP object is passed here unconnected.
                        ' AddNetsuiteSubBrandToVirtuemart does not use it.
                        Select Case AddNetsuiteSubBrandToVirtuemart(nsSubBrand, MYSQLDB, nsSubBrandTable, FTPFileControl)
                            Case Is <> IxraVel.TransferStatus.NetsuiteFailure
                                pwProgressWindow.Succeeded += 1
                            Case Else
                                pwProgressWindow.Failed += 1
                                lngReturnCode = IxraVel.TransferStatus.NetsuiteFailure
                        End Select
                    Else
                        pwProgressWindow.Skipped += 1
                    End If

                    Application.DoEvents()
                Next

            Else
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferPricing", "AddNetsuitePrice", RalleBex.ErrorSeverity.Moderate, "Unable to transfer Manufacturers.  We didn't manage to retrieve the list from Netsuite.")
                Return IxraVel.TransferStatus.NetsuiteFailure
            End If


            ' Any failed sub-brand makes the whole pass return NetsuiteFailure. Otherwise the -1
            ' "nothing failed" value is returned.
            If pwProgressWindow.Failed > 0 Then
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferPricing", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Critical, "Unhandled Error")
                Return IxraVel.TransferStatus.NetsuiteFailure

            Else
                Return lngReturnCode
            End If


        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferPricing", "NetsuiteToVirtuemartManufacturers", RalleBex.ErrorSeverity.Moderate, "Unhandled Error")
            Return IxraVel.TransferStatus.NetsuiteFailure
        End Try
    End Function


    ''' <summary>
    ''' Inserts or updates one sub-brand value, then clears its Netsuite modified flag and writes
    ''' the website id back as externalId. Int32.Parse throws on a non-numeric option or internalId,
    ''' and the outer Catch turns that into NetsuiteFailure.
    ''' </summary>
    Protected Function AddNetsuiteSubBrandToVirtuemart(nsSubBrand As CustomRecord, ByRef mysqldb As Tables.clsDatabase, ByRef NetSuiteMF As NetsuiteSubBrand, ByRef MyFTPControl As clsFTP) As IxraVel.TransferStatus
        Try
            Dim virtuemartSubBrand As New VM2_CustomsforAllValues()
            Dim returnCode As IxraVel.TransferStatus = -1


            With virtuemartSubBrand
                ._ConnectedDatabase = mysqldb

                ' An existing row is matched on both the configured custom id and the Netsuite
                ' internalId, so the same Netsuite record under a different custom id becomes a
                ' new row.
                .customsforall_value_id = .GetIDByFields(New Dictionary(Of String, Object) From {{"virtuemart_custom_id", Int32.Parse(modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_subbrand_external_id)},
                                                                                               {"external_id", Int32.Parse(nsSubBrand.internalId)}})

                ' ordering is taken from GetNextID, scoped to rows with the same
                ' virtuemart_custom_id. It is assigned on updates as well as inserts, so an
                ' existing value is given a new ordering each time it is re-sent.
                .ordering = .GetNextID("ordering", "WHERE virtuemart_custom_id = " & Int32.Parse(VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_subbrand_external_id) & " ")
                .customsforall_value_name = nsSubBrand.name
                .external_id = nsSubBrand.internalId
                .virtuemart_custom_id = VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_subbrand_external_id

            End With

            If virtuemartSubBrand.Store() Then
                'Update the modified filter
                Dim mfToUpdate As New CustomRecord
                ' The stored customsforall_value_id is sent back as the Netsuite externalId, in
                ' the same way as the manufacturer write-back.
                mfToUpdate.externalId = virtuemartSubBrand.customsforall_value_id
                mfToUpdate.internalId = nsSubBrand.internalId
                mfToUpdate.recType = nsSubBrand.recType

                Dim ModifiedFilter As New BooleanCustomFieldRef
                ModifiedFilter.scriptId = "custrecord_item_sub_brand_modified"
                ModifiedFilter.value = False
                mfToUpdate.customFieldList = New CustomFieldRef() {ModifiedFilter}

                Dim writeResults As WriteResponse
                Dim LoopCount As Integer = 0
' The same retry loop as the manufacturer write-back: up to four attempts while
' HandleNetsuiteError accepts the error message.
writeAgain_NSCustomRecord:
                Try
                    writeResults = NETSUITE_CONNECTION.RunUpdate(mfToUpdate)

                Catch ex As Exception
                    If LoopCount <= 2 And modTransfer.clNSErrorHandler.HandleNetsuiteError(ex.Message) Then
                        LoopCount = LoopCount + 1
                        GoTo writeAgain_NSCustomRecord

                    Else
                        _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.Critical, "Unhandled Error")
                        Return IxraVel.TransferStatus.NetsuiteFailure
                    End If
                End Try

                'Investigate the result
                If writeResults.status.isSuccess Then
                    Return returnCode
                Else
                    _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferManufacturers", "NetsuiteToVirtuemartSubBrands", RalleBex.ErrorSeverity.Moderate, "The record was added in the website, but the External ID was not updated in the website, (InternalID: " & nsSubBrand.internalId & ")", "InternalID: " & nsSubBrand.internalId)
                    Return IxraVel.TransferStatus.NetsuiteFailure
                End If

            Else
                Return IxraVel.TransferStatus.NetsuiteFailure
            End If


        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferManufacturers", "AddNetsuiteSubBrandToVirtuemart", RalleBex.ErrorSeverity.Moderate, "Unhandled Error", "Internal ID: " & nsSubBrand.internalId)
            Return IxraVel.TransferStatus.NetsuiteFailure
        End Try
    End Function
    ''' <summary>
    ''' Pushes website manufacturers whose external_id is still 0 to Netsuite. It first loads every
    ''' active Netsuite manufacturer to find rows that already exist there. For those, it only
    ''' records the Netsuite internal id on the website row. Each remaining row is added to Netsuite
    ''' as a new custom record.
    ''' </summary>
    Protected Function VirtuemartManufacturersToNetsuite(ByRef pwProgressWindow As RalleBex.ProgressWindow) As IxraVel.TransferStatus
        Try
            Dim lngReturnCode As IxraVel.TransferStatus = -1
            Dim virtuemartManufacturer As New VM2_Manufacturer

            virtuemartManufacturer._ConnectedDatabase = MYSQLDB

            ' Only rows never linked to Netsuite (external_id = 0) are read, in name order.
            Dim datTable As DataTable = virtuemartManufacturer.GetDataRecords("WHERE external_id = 0", "ORDER BY mf_name")

            pwProgressWindow.Reset()

            pwProgressWindow.ProcessName.Text = "Syncing VM Manufacturers to Netsuite"

            If datTable.Rows.Count > 0 Then
                Dim Props As New System.Collections.Specialized.NameValueCollection

                Application.DoEvents()

                Dim nsConnection As New RalleBex.Tables.clsNetSuite
                ' This pass opens its own Netsuite connection from the stored credentials, in
                ' non-sandbox mode, and does not use the shared NETSUITE_CONNECTION.
                nsConnection.NewConnect(New RalleBex.GENetsuiteParams With {.Email = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.email, .Password = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.password, .AccountID = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.NetsuiteConnection.account_id, .SandboxMode = False, .ProgramDataPath = CStr(VALRALIA_TEMP_PATH)})
                Application.DoEvents()


                Dim NSMFTable As New NetsuiteTables.NetsuiteManufacturer
                NSMFTable._NetSuiteConnection = nsConnection._NetsuiteConnection

                'First we need to get all external IDs from NS, in case the MF did not get updated in VM 
                Dim CustomFilterID As New CustomRecordSearchBasic

                CustomFilterID.isInactive = New SearchBooleanField()
                CustomFilterID.isInactive.searchValue = False
                CustomFilterID.isInactive.searchValueSpecified = True

                Dim FilterField As New SearchBooleanCustomField

                NSMFTable.manufacturer_list_internal_id = modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_custom_record_id
                ' Unlike the Netsuite-to-website passes, this search has no modified filter, so
                ' every active manufacturer is returned. A Nothing result fails in the loop below
                ' and is reported as NetsuiteFailure by the outer Catch.
                Dim ExportedMF As List(Of CustomRecord) = NSMFTable.getManufacturers(CustomFilterID, False)

                ' The lookup string holds "externalId;internalId" pairs, each followed by "|",
                ' after a leading "|". For example, website ids 15 and 22 with Netsuite ids 301
                ' and 302 give "|15;301|22;302|".
                Dim lstOfExternalIDs = "|"
                For Each MF As CustomRecord In ExportedMF
                    Props.Add("E:" & MF.externalId, MF.internalId)
                    If IsNothing(MF.externalId) = False Then lstOfExternalIDs &= MF.externalId & ";" & MF.internalId & "|"
                    Application.DoEvents()
                Next

                Dim extID As String = ""
                Dim splitPos As Integer = 0

                With pwProgressWindow.ProcessTaskProgressBar
                    .Maximum = datTable.Rows.Count
                    .Value = 0
                    pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessName.Text & " (" & .Value & "/" & .Maximum & ")"
                    Application.DoEvents()
                End With

                For Each objRow As DataRow In datTable.Rows
                    ' The search key includes the surrounding "|" and ";", so id 5 cannot match
                    ' "|15;". InStr returns a 1-based position that Substring uses as a 0-based
                    ' start, which skips the leading "|". For "|15;" at position 1, Substring(1)
                    ' gives "15;301|22;302|", and the two splits yield "301".
                    splitPos = InStr(lstOfExternalIDs, "|" & objRow.Item("virtuemart_manufacturer_id") & ";")
                    If splitPos > 0 Then
                        extID = lstOfExternalIDs.Substring(splitPos).Split("|")(0).Split(";")(1).Trim
                        ' The website row is linked to the existing Netsuite record instead of
                        ' creating a duplicate. The row is counted as skipped whether or not a
                        ' positive id was found.
                        If Val(extID) > 0 Then virtuemartManufacturer.setExternalID(objRow("virtuemart_manufacturer_id"), CInt(Val(extID)))
                        pwProgressWindow.Skipped += 1

                    Else
                        ' The new record's externalId is the website id, and its type comes from
                        ' the configured custom record id. The modified flag is set to False so
                        ' the Netsuite-to-website pass does not immediately pull the record back.
                        Dim nsMF As New CustomRecord
                        With nsMF
                            .externalId = objRow("virtuemart_manufacturer_id")
                            .recType = New RecordRef() With {.internalId = CStr(modTransfer.VALRALIA_OPTIONS.Accounting.Netsuite.GetManufacturerOpts.mf_custom_record_id)}
                            .name = objRow("mf_name")
                            .parent = New RecordRef
                            Dim ModifiedFilter As New BooleanCustomFieldRef
                            ModifiedFilter.scriptId = "custrecord_mf_modified"
                            ModifiedFilter.value = False
                            modNetsuiteFunctions.setNSCustomValue(nsMF, ModifiedFilter)

                            Dim nsCustomField As New StringCustomFieldRef

                            With nsCustomField
                                .scriptId = "custrecord_mf_website_metatag_desc"
                                .value = objRow.Item("metadesc")
                                modNetsuiteFunctions.setNSCustomValue(nsMF, nsCustomField)

                            End With
                            nsCustomField = New StringCustomFieldRef
                            With nsCustomField
                                .scriptId = "custrecord_mf_website_search_keywords"
                                .value = objRow.Item("metakey")
                                modNetsuiteFunctions.setNSCustomValue(nsMF, nsCustomField)

                            End With
                            nsCustomField = New StringCustomFieldRef
                            With nsCustomField
                                .scriptId = "custrecord_mf_website_page_title"
                                .value = objRow.Item("customtitle")
                                modNetsuiteFunctions.setNSCustomValue(nsMF, nsCustomField)
                            End With
                            nsCustomField = New StringCustomFieldRef
                            With nsCustomField
                                .scriptId = "custrecord_mf_description"
                                .value = objRow.Item("mf_desc")
                                modNetsuiteFunctions.setNSCustomValue(nsMF, nsCustomField)

                            End With
                            nsCustomField = New StringCustomFieldRef
                            With nsCustomField
                                .scriptId = "custrecord_mf_web_url"
                                .value = objRow.Item("mf_url")
                                modNetsuiteFunctions.setNSCustomValue(nsMF, nsCustomField)
                            End With
                        End With

                        Dim wr As WriteResponse
                        wr = nsConnection._NetsuiteConnection.RunAdd(nsMF)
                        If wr.status.isSuccess Then
                            Dim baseRef As CustomRecordRef = wr.baseRef
                            Props.Add("E:" & nsMF.externalId, baseRef.internalId)
                            lstOfExternalIDs &= nsMF.externalId & ";" & baseRef.internalId & "|"
                            pwProgressWindow.Succeeded += 1
                            Application.DoEvents()
                        Else
                            pwProgressWindow.Failed += 1
                            ' Only the first status detail message is logged for a failed add.
                            _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferManufacturers", "VirtuemartManufacturersToNetsuite", RalleBex.ErrorSeverity.Moderate, "Error adding VM Manufacturer (ExternalID: " & nsMF.externalId & ") to Netsuite: " & wr.status.statusDetail(0).message, "ExternalID: " & nsMF.externalId)
                            lngReturnCode = IxraVel.TransferStatus.NetsuiteFailure
                        End If
                        ' Cancelling here returns NetsuiteFailure, which makes RunFunction skip
                        ' both Netsuite-to-website passes.
                        If bolGlobalCancel Then Return IxraVel.TransferStatus.NetsuiteFailure
                        Application.DoEvents()
                    End If

                Next

            Else
                ' With no unlinked rows, Netsuite is never contacted and the pass reports Success.
                Return IxraVel.TransferStatus.Success
            End If


            ' -1 is returned when no add failed. Skipped and linked rows do not change it.
            Return lngReturnCode

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferManufacturers", "VirtuemartManufacturersToNetsuite", RalleBex.ErrorSeverity.Moderate, "Unhandled Error")
            Return IxraVel.TransferStatus.NetsuiteFailure
        End Try

    End Function

    ''' <summary>
    ''' This transfer does not use the generic entity path, so AddGenericItem always reports False.
    ''' </summary>
    Protected Overrides Function AddGenericItem(clManufacturer As Tables.GenericEntites.GEManufacturer) As Boolean
        Return False
    End Function
End Class
