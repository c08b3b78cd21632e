' Keeps the store's category tables and NetSuite website-category custom records in step, with
' RunFunction as the entry point. RunFunction can first push store categories that have no
' NetSuite link (external_id 0) to NetSuite, then pulls NetSuite records whose
' custrecord_wc_modified flag is set into the store, and can then reorder the store categories.
' AddNetsuiteItemToVirtuemart writes each pulled record. It also uploads the record's images over
' one shared FTP connection, copies its product-finder filters through TransferCategoryFilters,
' and then clears the modified flag in NetSuite while writing back the store id as externalId. The
' methods share the database and NetSuite connections, the error log and the bolGlobalCancel flag,
' which is checked between steps and set when any pulled record fails.
Imports System.Collections.Specialized
Imports System.Data
Imports adodb
Imports RalleBex.com.netsuite.webservices
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.NetsuiteTables
Imports System.Web
Imports IxraVel


''' <summary>
''' Keeps store categories (VM2 tables) and NetSuite website-category custom records in step, in
''' both directions, using external_id and externalId as the links between them.
''' </summary>
Public Class clsVM_to_NS_TransferDepartments


    Inherits clsTransferDepartments


    ''' <summary>
    ''' DatabaseCategoryRecord is the category table object that NetsuiteToVirtuemartCategories
    ''' binds to MYSQLDB and probes before any NetSuite call is made.
    ''' </summary>
    Public Sub New()
        Me.DatabaseCategoryRecord = New Valralia.VM2_Category()
    End Sub

    Public Overrides ReadOnly Property IsEnabled() As Boolean
        Get
            Return VALRALIA_OPTIONS.Transfers.enable_departments
        End Get
    End Property

    ''' <summary>
    ''' The push to NetSuite runs before the pull so that categories created in the store get a
    ''' NetSuite record first. Only the pull's status is returned, and the reorder step can change
    ''' it. Any exception is logged, and the function then returns its default value.
    ''' </summary>
    Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus
        Try
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
            ' The Boolean result of the push is not read here. Only a bolGlobalCancel set during
            ' the push stops the pull below.
            If VALRALIA_OPTIONS.Accounting.Netsuite.GetDeptOpts.categories_to_netsuite Then
                Call VirtuemartCategoriesToNetsuite(pwProgressWindow)
            End If
            If bolGlobalCancel Then
                ' False is converted to the TransferStatus type here. This ends the run before any
                ' NetSuite records are pulled.
                Return False
            End If

            ' The reorder runs only on success. A nochanges result, when no record was flagged as
            ' modified, skips it and is returned as it is.
            Dim ns2vm As TransferStatus = NetsuiteToVirtuemartCategories(pwProgressWindow)
            'Check if we need to reorder
            If ns2vm = TransferStatus.success And VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetDeptOpt.reorder_categories Then
                ' A new category object bound to the same database does the reordering. Its
                ' boolean result is turned into success or failure.
                Dim vm_cat As VM2_Category = New Valralia.VM2_Category() With {
                        ._ConnectedDatabase = Me.MYSQLDB
                    }
                If vm_cat.CorrectOrdering Then
                    ns2vm = TransferStatus.success
                Else
                    ns2vm = TransferStatus.failure
                End If
            End If
            Return ns2vm

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "RunFunction", ErrorSeverity.NORMAL, "Unhandled Error")
        End Try
    End Function

    ''' <summary>
    ''' Pulls flagged NetSuite categories into the store. The order is: confirm the store's category
    ''' table can be read, search NetSuite, return nochanges early when nothing is flagged, connect
    ''' FTP once, then write each record. A single failed record sets bolGlobalCancel and makes the
    ''' whole step fail.
    ''' </summary>
    Public Overridable Function NetsuiteToVirtuemartCategories(ByRef pwProgressWindow As ProgressWindow) As TransferStatus
        Try
            Dim MYSQLConnector As RalleBex.Common.clsMYSQLNetConnection = New RalleBex.Common.clsMYSQLNetConnection()

            Dim nsWebsiteCategory As NetsuiteTables.NetsuiteWebsiteCategory = New NetsuiteTables.NetsuiteWebsiteCategory()

            Dim FTPClient As clsFTP = New clsFTP()
            Dim nsCategoryList As List(Of CustomRecord)

            pwProgressWindow.Reset() 'Reset the counters
            pwProgressWindow.ProcessName.Text = "Transferring Website Categories"
            pwProgressWindow.ProcessTask.Text = "Loading Categories from Netsuite"
            pwProgressWindow.ProcessImage.Image = My.Resources.transfer_departments
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
            'CHeck if VM has any categories at all first
            MYSQLConnector.BindDB(MYSQLDB)
            DatabaseCategoryRecord._ConnectedDatabase = MYSQLDB
            ' GetDataRecords returns Nothing when the store's category table cannot be read. In
            ' that case, nothing is fetched from NetSuite.
            If DatabaseCategoryRecord.GetDataRecords() Is Nothing Then
                Dim strError As String = ""
                Try
                    ' The first database log entry, if any, is appended to the error text. When
                    ' the log is empty, the index fails, the empty Catch swallows it, and strError
                    ' stays as it was.
                    strError = DatabaseCategoryRecord._ConnectedDatabase._LogErrors.LogEntries(0).Message
                Catch ex As Exception

                End Try
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferDepartments", "NetsuiteToVirtuemartCategories", ErrorSeverity.NORMAL, "Unable to retrieve category list from the website, cannot transfer Website Categories. " & strError)
                Return TransferStatus.failure
            End If
            'create a search that returns only categories with flag updates set to True
            If bolGlobalCancel Then Return TransferStatus.cancelled
            Try
                nsWebsiteCategory._NetSuiteConnection = NETSUITE_CONNECTION
                ' The criteria select only active records whose custrecord_wc_modified custom
                ' field is True, so each run fetches only the records edited in NetSuite since
                ' they were last synced.
                Dim crbsCriteria As CustomRecordSearchBasic = New CustomRecordSearchBasic()
                crbsCriteria.isInactive = New SearchBooleanField()
                crbsCriteria.isInactive.searchValue = False
                crbsCriteria.isInactive.searchValueSpecified = True
                Dim bscfUpdatedSearchField As New SearchBooleanCustomField
                bscfUpdatedSearchField.scriptId = "custrecord_wc_modified"
                bscfUpdatedSearchField.searchValueSpecified = True
                bscfUpdatedSearchField.searchValue = True
                crbsCriteria.customFieldList = {bscfUpdatedSearchField}


                ' The custom record type id comes from the options. getWebsiteCategoryItems uses
                ' it to know which record type to search.
                nsWebsiteCategory.custrecord_wc_internal_id = VALRALIA_OPTIONS.Accounting.Netsuite.GetDeptOpts.dept_custom_record_id

                ' A Nothing result means the search itself failed, which is told apart from an
                ' empty list. An empty list returns nochanges before the FTP connection is opened.
                nsCategoryList = nsWebsiteCategory.getWebsiteCategoryItems(crbsCriteria, False)
                If IsNothing(nsCategoryList) Then
                    _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferDepartments", "NetsuiteToVirtuemartCategories", ErrorSeverity.NORMAL, "Unable to retrieve custom list from Netsuite, cannot transfer Website Categories")
                    Return TransferStatus.failure
                End If
                'If no changes detected, don't waste time connecting to the FTP
                If nsCategoryList.Count = 0 Then Return TransferStatus.nochanges

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "NetsuiteToVirtuemartCategories", ErrorSeverity.NORMAL, "Unable to retrieve custom list from Netsuite, cannot transfer Website Categories")
                Return TransferStatus.failure
            End Try

            ' The bar's maximum is the number of flagged records. For example, 12 records show
            ' "Loading Categories from Netsuite (0/12)".
            With pwProgressWindow.ProcessTaskProgressBar
                .Value = 0
                .Maximum = nsCategoryList.Count
                pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
            End With

            If Not nsCategoryList Is Nothing Then
                Try
                    ' One FTP connection, set up from the current shopping-cart options, is opened
                    ' here and passed to every AddNetsuiteItemToVirtuemart call. If it does not
                    ' connect, the step fails before any record is written.
                    With FTPClient
                        .hostname = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_host
                        .username = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_username
                        .password = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_password
                        .port = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.ftp_port
                        .Passive = VALRALIA_OPTIONS.ShoppingCart.Current.FTP.use_passive
                        .Connect()
                        If Not .IsConnected Then
                            _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferDepartments", "NetsuiteToVirtuemartCategories", ErrorSeverity.ERR_FTP, "Unable to connect to FTP server: " & .LastErrorText)
                            Return TransferStatus.failure
                        End If
                    End With
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "NetsuiteToVirtuemartCategories", ErrorSeverity.ERR_FTP, "Unable to connect to FTP server")
                    Return TransferStatus.failure
                End Try

                ' bolGlobalCancel is checked before each record, so a cancel stops between records
                ' and leaves those already written in place.
                For Each nsCategory As CustomRecord In nsCategoryList
                    If bolGlobalCancel Then
                        Return TransferStatus.cancelled
                    End If
                    ' Only active records are written. Inactive ones count as skipped, and each
                    ' result other than success counts as failed.
                    If nsCategory.isInactive = False Then
                        Select Case AddNetsuiteItemToVirtuemart(nsCategory, MYSQLDB, nsWebsiteCategory, FTPClient)
                            Case TransferStatus.success
                                pwProgressWindow.Succeeded += 1
                            Case Else
                                pwProgressWindow.Failed += 1
                        End Select
                    Else
                        pwProgressWindow.Skipped += 1
                    End If
                    ' DoEvents keeps the progress window responsive and lets a cancel request set
                    ' bolGlobalCancel before the next record.
                    Application.DoEvents()

                Next
            Else
                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferDepartments", "NetsuiteToVirtuemartCategories", ErrorSeverity.NORMAL, "Unable to transfer Website Categories.  We didn't manage to retrieve the list from Netsuite.")
            End If
            ' Any failed record stops later steps through the shared cancel flag, even when other
            ' records succeeded.
            If pwProgressWindow.Failed > 0 Then
                bolGlobalCancel = True
                Return TransferStatus.failure
            End If
            Return TransferStatus.success
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "NetsuiteToVirtuemartCategories", ErrorSeverity.NORMAL, "Unhandled Error")
        End Try
    End Function

    ''' <summary>
    ''' Writes one NetSuite category into the store and returns success only when every stage
    ''' succeeds: the store row is saved, the parent is linked, the filters are copied, and NetSuite
    ''' accepts the update that clears custrecord_wc_modified and sets externalId to the store id.
    ''' Any stage that fails leaves the NetSuite flag set, so the record is pulled again on the next
    ''' run.
    ''' </summary>
    Protected Function AddNetsuiteItemToVirtuemart(ByVal nsWebsiteCategory As CustomRecord, ByRef mysqldb As Tables.clsDatabase, ByRef NetSuiteWC As Tables.NetsuiteTables.NetsuiteWebsiteCategory, ByRef MyFTPControl As clsFTP) As TransferStatus
        Try

            Dim vmCategory As New VM2_Category
            'Transfer Details
            Dim add_date_to_slug As Boolean = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.add_date_to_slug
            Dim intItemsPerRow As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetDeptOpt.items_per_row

            ' With add_date_to_slug on, the slug is the cleaned name plus "-" and the current time
            ' from ToUnixTime. This makes slugs from equal names differ. Otherwise, the cleaned
            ' name alone is used.
            If add_date_to_slug Then
                CallByName(vmCategory, "slug", CallType.Set, CleanURL(nsWebsiteCategory.name.ToString()) & "-" & clCommon.ToUnixTime(Now.ToString))
            Else
                CallByName(vmCategory, "slug", CallType.Set, CleanURL(nsWebsiteCategory.name.ToString))
            End If

            With vmCategory
                ._ConnectedDatabase = mysqldb
                ' Val gives 0 for an empty or non-numeric externalId. The fallback then looks
                ' the row up by the NetSuite internalId stored in external_id.
                .virtuemart_category_id() = Val(nsWebsiteCategory.externalId)
                If .virtuemart_category_id = 0 Then
                    .virtuemart_category_id = vmCategory.GetIDByField(nsWebsiteCategory.internalId, "external_id")
                End If
                ' An id still 0 after both lookups means a new store row, so defaults are set only
                ' then. Existing rows keep their own layout, vendor, created date and per-row
                ' count.
                If .virtuemart_category_id = 0 Then
                    'set some default values
                    .created_on() = Now()
                    .products_per_row() = intItemsPerRow
                    .category_layout() = "default"
                    .category_product_layout() = 0
                    .virtuemart_vendor_id() = 1
                End If


                .category_name() = nsWebsiteCategory.name
                'Published
                If CBool(Not getNSCustomValue(nsWebsiteCategory, "custrecord_wc_published")) Then
                    ' A falsy custrecord_wc_published value gives "N" and leaves published as it
                    ' was. Only the "Y" branch sets published to 1.
                    .category_publish() = "N"
                Else
                    .category_publish() = "Y"
                    .published() = 1
                End If
                'Last modified date
                .modified_on() = Now
                ' The description is HTML-decoded here because VirtuemartCategoriesToNetsuite
                ' HTML-encodes it on the way to NetSuite.
                .category_description() = HttpUtility.HtmlDecode(getNSCustomValue(nsWebsiteCategory, "custrecord_wc_description"))

                ' external_id is the store-side link to NetSuite. GetIDByField lookups use
                ' it, and VirtuemartCategoriesToNetsuite treats 0 as "not yet in NetSuite".
                .external_id() = nsWebsiteCategory.internalId

                .customtitle() = getNSCustomValue(nsWebsiteCategory, "custrecord_wc_website_page_title")
                .metakey() = getNSCustomValue(nsWebsiteCategory, "custrecord_wc_website_search_keywords")
                .metadesc() = getNSCustomValue(nsWebsiteCategory, "custrecord_wc_website_metatag_desc")

                'Get Image and thumbnail
                Dim nsImage As Object
                Dim nsThumbnail As Object

                ' Both values are used late-bound: their internalId is read without a declared
                ' type. A missing thumbnail falls back to the main image file.
                nsImage = getNSCustomValue(nsWebsiteCategory, "custrecord_wc_logo")
                nsThumbnail = getNSCustomValue(nsWebsiteCategory, "custrecord_wc_thumbnail")

                Dim nsiFile As NetsuiteFile = New NetsuiteFile()
                ' has_medias is 1 whenever a logo is set, even if the upload or media link below
                ' then fails.
                If Not IsNothing(nsImage) Then
                    .has_medias() = 1
                    nsiFile._NetSuiteConnection = NETSUITE_CONNECTION
                    Dim nsmainfile As File
                    Dim nsthumbfile As File = Nothing

                    ' Both files are fetched from NetSuite by internalId before the FTP upload.
                    ' When the two ids are equal, nsthumbfile is the same File object as
                    ' nsmainfile.
                    nsmainfile = nsiFile.getItem(nsImage.internalId)
                    If Not IsNothing(nsThumbnail) Then
                        nsthumbfile = nsiFile.getItem(nsThumbnail.internalId)
                    Else
                        nsthumbfile = nsmainfile
                    End If

                    ' A trailing slash is added when missing. For example, "images/category"
                    ' becomes "images/category/", so the joined paths become
                    ' "images/category/logo.jpg" and "images/category/resized/thumb.jpg".
                    Dim strRemotePath As String = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.FTP.ftp_remote_path
                    If clCommon.Right(strRemotePath, 1) <> "/" Then
                        strRemotePath = strRemotePath & "/"
                    End If
                    'Attempt to transfer the image first
                    If TransferNetsuiteImage(nsmainfile, nsthumbfile, MyFTPControl, strRemotePath, _LogErrors, True, "") Then
                        ' The media link is made only after a successful upload. A link failure is
                        ' logged at LOW severity and does not fail the record.
                        If Not .CreateMediaLink(strRemotePath & nsmainfile.name, strRemotePath & "resized/" & nsthumbfile.name, .category_name) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.LOW, "Unable to create link to media for category (Category ID: " & .virtuemart_category_id & ")", "CategoryID: " & .virtuemart_category_id)
                        End If
                    End If

                Else
                    .has_medias() = 0
                End If

                ' The row must be stored before the parent is set or the filters are copied,
                ' because both use virtuemart_category_id, which is only known for a new category
                ' once it has been saved.
                If .Store() Then
                    'Assign to the appropriate parent
                    If Not IsNothing(nsWebsiteCategory.parent) Then
                        ' The parent is found by its NetSuite internalId through external_id,
                        ' so the parent must already be in the store.
                        .SetParentID(.GetIDByField(nsWebsiteCategory.parent.internalId, "external_id"), nsWebsiteCategory.parent.internalId)
                    End If
                    ' TransferCategoryFilters returns its Boolean through TransferStatus, and this
                    ' If treats any nonzero value as true. A False result skips the NetSuite
                    ' update and falls through to failure.
                    If TransferCategoryFilters(.virtuemart_category_id, nsWebsiteCategory) Then
                        Dim nsDepartment As New RalleBex.com.netsuite.webservices.CustomRecord
                        ' Sending the store id as externalId lets the next pull find this row
                        ' directly through Val(externalId). Sending custrecord_wc_modified as
                        ' False drops the record from the next modified-only search.
                        nsDepartment.externalId = .virtuemart_category_id
                        nsDepartment.internalId = nsWebsiteCategory.internalId
                        nsDepartment.recType = nsWebsiteCategory.recType
                        Dim flag_updated As New RalleBex.com.netsuite.webservices.BooleanCustomFieldRef
                        flag_updated.scriptId = "custrecord_wc_modified"
                        flag_updated.value = False
                        nsDepartment.customFieldList = {flag_updated}
                        ' The update is retried on exceptions. inrRetries goes 0, 1, 2, 3, so the
                        ' fourth failed call aborts, unless the error handler asks to abort
                        ' sooner.
                        Dim inrRetries As Integer = 0
                        Dim wrResponse As WriteResponse
                        While 1 = 1
                            Try
                                wrResponse = NETSUITE_CONNECTION.RunUpdate(nsDepartment)
                                Exit While
                            Catch ex As Exception
                                If inrRetries > 2 Or clNSErrorHandler.HandleNetsuiteError(ex.Message) = clsNSErrorHandler.NetsuiteErrorHandling.AbortFunction Then
                                    _LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.ERR_NETSUITE, "Unhandled Error")
                                    Return TransferStatus.failure
                                End If
                                inrRetries = inrRetries + 1
                            End Try
                        End While
                        ' A response that arrives without an exception can still report failure.
                        ' That case is checked separately from the retry loop.
                        If wrResponse.status.isSuccess Then
                            Return TransferStatus.success
                        Else
                            ' The store row is already saved at this point. The flag stays
                            ' set, so the next run sends the record again and finds the row
                            ' through external_id.
                            _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferDepartments", "AddNetsuiteItemToVirtuemart", ErrorSeverity.ERR_FTP, "The record was added in the website, but I the External ID was not updated in the website, (InternalID: " & nsWebsiteCategory.internalId & ")", "InternalID: " & nsWebsiteCategory.internalId)
                            Return TransferStatus.failure
                        End If
                    End If
                    ' Reached when the filter copy fails. The store row stays saved, but NetSuite
                    ' keeps the modified flag, so the record is sent again on the next run.
                    Return TransferStatus.failure
                Else
                    Return TransferStatus.failure
                End If
            End With

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "AddNetsuiteItemToVirtuemart", ErrorSeverity.ERR_FTP, "Unhandled Error", "Internal ID: " & nsWebsiteCategory.internalId)
            Return TransferStatus.failure
        End Try
    End Function
    ''' <summary>
    ''' Copies the NetSuite multi-select custrecord_product_finder_filters onto the category by
    ''' mapping each selected NetSuite id to a store custom id through the external_id column of
    ''' VM2_Customs. Selected ids with no store match are dropped. If the record has no such field,
    ''' nothing changes and True is returned.
    ''' </summary>
    Protected Function TransferCategoryFilters(ByVal iCategoryID As Integer, ByVal nsCategory As CustomRecord) As TransferStatus
        Try
            Dim bolOK As Boolean = True
            For Each cfrValue In nsCategory.customFieldList
                Select Case (cfrValue.scriptId)
                    Case "custrecord_product_finder_filters"
                        ' The map is built only when the filter field is present. It covers every
                        ' store custom that has a positive external_id.
                        Dim custom_dt As DataTable = (New VM2_Customs() With {._ConnectedDatabase = Me.MYSQLDB}).GetDataRecords("WHERE external_id > 0")
                        Dim dctLinks As New Dictionary(Of Integer, Integer)
                        For Each drLink As DataRow In custom_dt.Rows
                            ' When two store customs share an external_id, only the first row read
                            ' is kept.
                            If Not dctLinks.ContainsKey(drLink("external_id")) Then
                                dctLinks.Add(drLink("external_id"), drLink("virtuemart_custom_id"))
                            End If
                        Next
                        ' Filter internalIds are strings but are used as Integer keys through
                        ' implicit conversion. For example, if filters "7" and "9" are selected
                        ' and only 7 maps to store custom 3, lstFilters is {3}.
                        Dim arrFilters As ListOrRecordRef() = CType(cfrValue, MultiSelectCustomFieldRef).value
                        Dim lstFilters As New Generic.List(Of Integer)
                        For Each filter As ListOrRecordRef In arrFilters
                            If dctLinks.ContainsKey(filter.internalId) Then
                                lstFilters.Add(dctLinks(filter.internalId))
                            End If
                        Next
                        Dim category_customs As New VM2_CategoryCustoms("virtuemart_category_customs", "id", "category_customs") With {._ConnectedDatabase = Me.MYSQLDB}
                        ' RemoveCategoryEntries gets the category id and the filter ids about to
                        ' be stored, before any new rows are written.
                        category_customs.RemoveCategoryEntries(iCategoryID, lstFilters.ToArray)
                        For Each value In lstFilters
                            Dim category_custom As New VM2_CategoryCustoms("virtuemart_category_customs", "id", "category_customs") With {._ConnectedDatabase = Me.MYSQLDB,
                                                                    .virtuemart_category_id = iCategoryID,
                                                                    .virtuemart_custom_id = value}
                            ' Each link row is stored separately. One failed store sets bolOK to
                            ' False, but the remaining links are still tried.
                            If Not category_custom.Store() Then
                                bolOK = False
                            End If

                        Next

                        ' Only the first matching custom field is handled. The loop over the other
                        ' fields ends here.
                        Exit For
                End Select
            Next
            Return bolOK
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "TransferCategoryFilters", ErrorSeverity.NORMAL, "Unhandled Error", "CategoryID: " & iCategoryID)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Always returns False. The transfers in this class go through RunFunction and the methods
    ''' above instead.
    ''' </summary>
    Protected Overrides Function AddItem(ByVal clDepartment As RalleBex.Tables.GenericEntites.GEDepartment, ByVal rstRecordset As Adodb.Recordset, ByRef MYSQLDB As RalleBex.Tables.clsDatabase) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Pushes store categories with external_id 0 to NetSuite as new website-category records.
    ''' Categories that NetSuite already has, matched by externalId, are linked back through
    ''' setCustomListID instead. A child is created only once its parent's NetSuite id is known,
    ''' either from the initial load or from a record created earlier in the same loop.
    ''' </summary>
    Protected Function VirtuemartCategoriesToNetsuite(ByRef pwProgressWindow As ProgressWindow) As Boolean
        Try
            Dim vmCategory As New VM2_Category
            vmCategory._ConnectedDatabase = MYSQLDB
            ' This first query only decides whether there is anything to do. The loop uses the
            ' narrower query further down.
            Dim dt As DataTable = vmCategory.GetDataRecords("WHERE external_id = 0", "ORDER BY p.category_parent_id, category_name")
            If dt.Rows.Count > 0 Then
                Dim oNsCats As New NameValueCollection
                pwProgressWindow.Reset() 'Reset the counters
                pwProgressWindow.ProcessName.Text = "Syncing VM Departments to Netsuite"
                pwProgressWindow.ProcessTask.Text = "Loading Departments From Netsuite"
                Application.DoEvents()
                Dim ws_category As New NetsuiteTables.NetsuiteWebsiteCategory
                ws_category._NetSuiteConnection = NETSUITE_CONNECTION

                Dim crbsCriteria As CustomRecordSearchBasic = New CustomRecordSearchBasic()
                crbsCriteria.isInactive = New SearchBooleanField()
                crbsCriteria.isInactive.searchValue = False
                crbsCriteria.isInactive.searchValueSpecified = True
                Dim bscfUpdatedSearchField As New SearchBooleanCustomField

                ws_category.custrecord_wc_internal_id = VALRALIA_OPTIONS.Accounting.Netsuite.GetDeptOpts.dept_custom_record_id

                ' All active website-category records are loaded, not only modified ones, so every
                ' existing externalId-to-internalId pair is known.
                Dim nsCustomRecords As List(Of CustomRecord) = ws_category.getWebsiteCategoryItems(crbsCriteria, False)
                ' arrayDepartments holds pairs as "|externalId;internalId|". For example, records
                ' 5→101 and 8→102 give "|5;101|8;102|". oNsCats holds the same pairs under
                ' "E:"-prefixed keys.
                Dim arrayDepartments As String = "|"
                For Each crCategory As CustomRecord In nsCustomRecords
                    ' Records with no externalId are still added to oNsCats, under the key "E:".
                    ' Only records that have an externalId go into arrayDepartments.
                    oNsCats.Add("E:" & crCategory.externalId, crCategory.internalId)
                    If Not IsNothing(crCategory.externalId) Then
                        arrayDepartments &= crCategory.externalId & ";" & crCategory.internalId & "|"
                    End If
                    Application.DoEvents()
                Next
                Dim strCustomListIDValue As String = ""
                Dim matchLocation As Integer = 0
                'get all VM departments that have no corresponding NS department
                dt = vmCategory.GetDataRecords("WHERE external_id = 0 AND cat_params NOT LIKE '%product_special_category%'", "ORDER BY p.category_parent_id, category_name")
                ' The progress maximum counts the rows of the second query, which leaves out
                ' categories whose cat_params contain product_special_category.
                With pwProgressWindow.ProcessTaskProgressBar
                    .Maximum = dt.Rows.Count
                    .Value = 0
                    pwProgressWindow.ProcessTaskProgress.Text = pwProgressWindow.ProcessTask.Text & " (" & .Value & "/" & .Maximum & ")"
                    Application.DoEvents()
                End With
                For Each vmDepartment As DataRow In dt.Rows
                    ' InStr is 1-based and finds the leading "|". For category 8 in
                    ' "|5;101|8;102|", it returns 7.
                    matchLocation = InStr(arrayDepartments, "|" & vmDepartment("virtuemart_category_id") & ";")
                    If matchLocation > 0 Then
                        ' Substring(7) is zero-based, so it starts just after that "|" and gives
                        ' "8;102|". Splitting on "|" and then ";" yields "102", which is stored as
                        ' the category's link to NetSuite.
                        strCustomListIDValue = arrayDepartments.Substring(matchLocation).Split("|")(0).Split(";")(1).Trim()
                        If Val(strCustomListIDValue) > 0 Then
                            'there should be a value'
                            vmCategory.setCustomListID(vmDepartment("virtuemart_category_id"), Val(strCustomListIDValue))
                        End If
                        ' A matched category counts as skipped, even though its link is written
                        ' when the id is positive.
                        pwProgressWindow.Skipped += 1
                    Else
                        'create new department in netsuite'
                        If Val(vmDepartment("category_parent_id").ToString) = 0 Or (Not IsNothing(oNsCats("E:" & vmDepartment("category_parent_id").ToString())) And IsNothing(oNsCats("E:" & vmDepartment("virtuemart_category_id").ToString()))) Then
                            ' Reached for a top-level category (parent id 0), or for a child whose
                            ' parent already has a NetSuite id and which has none itself. Other
                            ' categories are left for a later run without any counter change.
                            ' Sorting by category_parent_id puts top-level categories first.
                            Dim crDepartment As New RalleBex.com.netsuite.webservices.CustomRecord
                            With crDepartment
                                .externalId = vmDepartment("virtuemart_category_id")
                                .recType = New RalleBex.com.netsuite.webservices.RecordRef
                                ' recType points the new record at the website-category custom
                                ' record type set in the options.
                                .recType.internalId = VALRALIA_OPTIONS.Accounting.Netsuite.GetDeptOpts.dept_custom_record_id 'This is Website Category
                                .name = vmDepartment("category_name")
                                .description = HttpUtility.HtmlEncode(vmDepartment("category_description"))

                                .parent = New RalleBex.com.netsuite.webservices.RecordRef
                                ' A top-level category gets an empty parent RecordRef. A child
                                ' takes its parent's NetSuite internalId from oNsCats.
                                If Val(vmDepartment("category_parent_id").ToString) <> 0 Then
                                    .parent.internalId = oNsCats("E:" & vmDepartment("category_parent_id").ToString())
                                    If IsNothing(.parent.internalId) Then
                                        ' A missing parent id shows a message box and ends the
                                        ' whole loop. The categories already added stay in
                                        ' NetSuite.
                                        MsgBox("Can't find parent, aborting")
                                        Exit For
                                    End If
                                End If
                                ' The new record is sent with custrecord_wc_modified set to False
                                ' so that the next pull does not bring it back into the store.
                                Dim addBoolCustomField As New RalleBex.com.netsuite.webservices.BooleanCustomFieldRef
                                addBoolCustomField.scriptId = "custrecord_wc_modified"
                                addBoolCustomField.value = False
                                setNSCustomValue(crDepartment, addBoolCustomField)

                                Dim dcMetaDesc As New RalleBex.com.netsuite.webservices.StringCustomFieldRef
                                dcMetaDesc.scriptId = "custrecord_wc_website_metatag_desc"
                                dcMetaDesc.value = vmDepartment("metadesc")
                                setNSCustomValue(crDepartment, dcMetaDesc)
                                Dim dcMetaKey As New RalleBex.com.netsuite.webservices.StringCustomFieldRef
                                dcMetaKey.scriptId = "custrecord_wc_website_search_keywords"
                                dcMetaKey.value = vmDepartment("metakey")
                                setNSCustomValue(crDepartment, dcMetaKey)
                                Dim dcPageTitle As New RalleBex.com.netsuite.webservices.StringCustomFieldRef
                                dcPageTitle.scriptId = "custrecord_wc_website_page_title"
                                dcPageTitle.value = vmDepartment("customtitle")
                                setNSCustomValue(crDepartment, dcPageTitle)
                            End With

                            'Write the department to netsuite
                            Dim wrResponse As WriteResponse = NETSUITE_CONNECTION.RunAdd(crDepartment)
                            ' The new id goes into both lookups so that children later in this
                            ' loop find their parent. The store's external_id is not set
                            ' here. A later run finds the pair in arrayDepartments and writes
                            ' it on the match path above.
                            If wrResponse.status.isSuccess Then
                                Dim refDepartment As CustomRecordRef = wrResponse.baseRef
                                'add it to the customlist
                                oNsCats.Add("E:" & crDepartment.externalId, refDepartment.internalId)
                                arrayDepartments &= crDepartment.externalId & ";" & refDepartment.internalId & "|"
                                ' Succeeded is only increased while the progress bar's value is
                                ' below its maximum.
                                If (pwProgressWindow.ProcessTaskProgressBar.Value < pwProgressWindow.ProcessTaskProgressBar.Maximum) Then
                                    pwProgressWindow.Succeeded += 1

                                End If
                                Application.DoEvents()
                            Else
                                ' A failed add is counted and logged, and the loop moves on to the
                                ' next category. A child of the failed category is then not
                                ' created in this run, because its parent's id never reaches
                                ' oNsCats.
                                pwProgressWindow.Failed += 1
                                _LogErrors.AddGenericError(Nothing, "clsVM_to_NS_TransferDepartments", "VirtuemartCategoriesToNetsuite", ErrorSeverity.ERR_NETSUITE, "Error adding VM Category (ExternalID: " & crDepartment.externalId & ") to Netsuite", "ExternalID: " & crDepartment.externalId)
                            End If

                        End If

                        ' The cancel flag is checked after each category that had no match in
                        ' arrayDepartments. Returning 0 gives False.
                        If bolGlobalCancel Then
                            Return 0
                        Else
                            Application.DoEvents()
                        End If
                    End If
                Next vmDepartment

            End If
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, "clsVM_to_NS_TransferDepartments", "VirtuemartCategoriesToNetsuite", ErrorSeverity.NORMAL, "Unhandled Error.")
            Return 0
        End Try
    End Function
End Class
