' Reads and writes Virtuemart product rows for a generic item sync. SaveRecord takes one generic
' item and finds its row by SKU. It stores the product first, then its manufacturer link, language
' row, category links and media link, and every helper table uses this instance's connection.
' getItems reads rows back as GEVMItem objects, while SKU-to-id lookups come either from a direct
' query or from a hashtable cache. The constructor sets the module-wide table prefix that all
' helper tables are built with, and ActivateProducts rewrites the published flags across the whole
' table.
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace Virtuemart.V2

    Public Class vm_product
        Inherits vmTable
        ''' <summary>
        ''' SKU-to-id cache filled by GetCacheProductIDs, with keys and values held as strings. It
        ''' stays Nothing until the first cached lookup in GetProductID.
        ''' </summary>
        Private __product_ids As Hashtable

        ''' <summary>
        ''' Set in SaveRecord from GetRecordID, where 0 marks a new product and a negative value a
        ''' failed lookup. SetStock and the link tables use it as the key.
        ''' </summary>
        Property virtuemart_product_id As System.Nullable(Of Integer)   'required
        Property virtuemart_vendor_id As System.Nullable(Of Integer)  ' int(1) DEFAULT '1',
        Property product_parent_id As System.Nullable(Of Integer)  '{parent:product_parent_id}
        Property product_sku As String  ' char(64) DEFAULT NULL COMMENT 'The sku is a universal product identifier',
        Property search_product_sku As String  ' VARCHAR(255) DEFAULT NULL COMMENT 'In case you wanna search the sku if you dont know he mainnumber',
        Property product_gtin As String 'The gtin 8, 12 or 13 digits, if you sell electronics its the EAN every shop needs it since 2019 to be listed on google',
        Property product_mpn As String ' 'Manufacturer part number, as it can not always be guaranteed that the gtin or ean is always available',
        Property product_weight As System.Nullable(Of Double)  ' decimal(10,4) DEFAULT NULL,
        Property product_weight_uom As String   ' char(7) DEFAULT 'KG' COMMENT 'Unit of measurement',
        Property product_length As System.Nullable(Of Double)  ' decimal(10,4) DEFAULT NULL,
        Property product_width As System.Nullable(Of Double)  ' decimal(10,4) DEFAULT NULL COMMENT 'decimal(15,2) DEFAULT 0 COMMENT 'width of products in c',
        Property product_height As System.Nullable(Of Double)  ' decimal(10,4) DEFAULT NULL,
        Property product_lwh_uom As String  ' char(7) DEFAULT 'M' COMMENT 'unit of measurement',
        Property product_url As String  ' VARCHAR(255) DEFAULT NULL COMMENT 'url to a webpage for this item',
        Property product_in_stock As System.Nullable(Of Integer)  ' decimal(10,7) DEFAULT NULL,
        Property product_ordered As System.Nullable(Of Integer) '' decimal(10,4) DEFAULT NULL,
        Property product_stockhandle As String ' char(1) DEFAULT NULL COMMENT 'What process is used to handle stock: variant = determine stock by product variant stock, disableit = disable add to cart if out of stock, disableadd - disable add to cart if out of stocktext - but display stockcount',
        Property low_stock_notification As Integer   ' decimal(10,7) DEFAULT '0' COMMENT 'Amount which triggers the notification mail to the vendor',
        Property product_available_date As System.Nullable(Of Date)   ' date DEFAULT NULL,
        Property product_availability As String   ' char(255) DEFAULT NULL COMMENT 'File name of the availability icon',
        Property product_special As System.Nullable(Of Integer)  ' tinyint(1) DEFAULT NULL COMMENT 'Toggles appearance on the home page',
        Property product_discontinued As System.Nullable(Of Integer)  ' tinyint(1) DEFAULT NULL COMMENT 'Discontinued items ( for a certain shopper group ) will be displayed in the catalogue just as ',
        Property product_sales As System.Nullable(Of Integer)   ' int(11) DEFAULT '0',
        Property product_unit As String  ' char(255) DEFAULT NULL,
        Property product_packaging As System.Nullable(Of Double)  ' float(15,4) unsigned DEFAULT NULL,
        Property product_params As String  ' text COMMENT 'Parameter',
        Property hits As System.Nullable(Of Integer)  ' int(1) unsigned DEFAULT '0',
        Property intnotes As String  ' text COMMENT 'Internal Notes',
        Property metarobot As String  ' VARCHAR(400) DEFAULT NULL COMMENT 'To overwrite the standard shop behavior regarding robot commands on this product',
        Property metaauthor As String  ' VARCHAR(255) DEFAULT NULL COMMENT 'To overwrite the standard shopname',
        Property layout As String  ' char(16) DEFAULT '0',
        Property published As System.Nullable(Of Integer)  ' tinyint(1) NOT NULL DEFAULT '1',
        Property pordering As System.Nullable(Of Integer)  ' int(11) DEFAULT '0' COMMENT 'Default ordering for product on the frontpage',
        Property created_on As System.Nullable(Of Date)   ' datetime DEFAULT NULL COMMENT 'Date of created',
        Property has_categories As System.Nullable(Of Integer)  ' int(11) DEFAULT '0'
        Property has_manufacturers As System.Nullable(Of Integer)   ' int(11) DEFAULT '0'
        Property has_medias As System.Nullable(Of Integer)  ' int(11) DEFAULT '0'
        Property has_prices As System.Nullable(Of Integer)  ' int(11) DEFAULT '0'
        Property has_shoppergroups As System.Nullable(Of Integer)  ' int(1) DEFAULT '0'
        Property created_by As System.Nullable(Of Integer)   ' int(11) DEFAULT '0' COMMENT 'Created by',
        Property modified_on As System.Nullable(Of Date)  ' datetime DEFAULT '0000-00-00 00:00:00' COMMENT 'Date of modification',
        Property modified_by As System.Nullable(Of Integer)  ' int(11) DEFAULT '0' COMMENT 'Modified by',
        Property locked_on As System.Nullable(Of Date)   ' datetime DEFAULT '0000-00-00 00:00:00' COMMENT 'Date of lock',
        Property locked_by As System.Nullable(Of Integer)  ' int(11) DEFAULT '0' COMMENT 'Locked by',
        ''' <summary>
        ''' Set from grItem.version each time SaveRecord handles a parent item.
        ''' </summary>
        Property row_version As String   ' object_reference COMMENT 'contains the most recent change timestamp of mapped object',
        ''' <summary>
        ''' Holds the item's internalIdField. ActivateProducts unpublishes only rows where this
        ''' column is non-zero and not null.
        ''' </summary>
        Property external_id As String   ' object_reference COMMENT 'contains the mapping id in target system'
        ''' <summary>
        ''' FinalizeSpecials selects the rows where this column equals 1.
        ''' </summary>
        Property has_discount As System.Nullable(Of Integer)


        ''' <summary>
        ''' Every new instance overwrites the module-wide JOOMLA_TABLE_HEADER. SaveRecord,
        ''' CreateMediaLink and FinalizeSpecials build their helper tables from it, so the prefix of
        ''' the instance constructed last applies to all of them.
        ''' </summary>
        Sub New(sTableHeader As String)
            ' With a prefix of "jos_", the base class gets "jos_virtuemart_products" as both table
            ' arguments and virtuemart_product_id as the key.
            MyBase.New(sTableHeader & "virtuemart_products", "virtuemart_product_id", sTableHeader & "virtuemart_products", Nothing)
            _NAME_FIELD = "products_model"
            modVirtuemart.JOOMLA_TABLE_HEADER = sTableHeader

            _TABLE_HEADER = "virtuemart_"
            _TABLE_NAME = "products"
            _INDEX_FIELD = "virtuemart_product_id"
            ' This replaces the name field set above, so product_sku is the one that stays.
            _NAME_FIELD = "product_sku"

            _IN_MYOB_FIELD_NAME = ""
        End Sub


        ''' <summary>
        ''' Reads every row that GetDataRecords returns and keeps only those that
        ''' GEVMItem.LoadDataRow accepts. A failing read returns Nothing rather than an empty list,
        ''' and the error is logged only when a logger is passed.
        ''' </summary>
        Public Function getItems(oParams As RalleBex.GEItemParams, ByRef _LogErrors As RalleBex.clsErrorLogging) As System.Collections.Generic.List(Of RalleBex.Tables.GenericEntites.GEItem)
            Try
                Dim oItems As New List(Of GEItem)
                Dim odt As DataTable = GetDataRecords("", "", True)
                For Each dr As DataRow In odt.Rows
                    Dim oItem = New GEVMItem
                    If oItem.LoadDataRow(dr) Then
                        oItems.Add(oItem)
                    End If
                Next
                Return oItems
            Catch ex As Exception
                If Not IsNothing(_LogErrors) Then _LogErrors.AddGenericErrorOld(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Errors, "Unable to read products", "")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Pairs generic item field names (keys) with products columns (values) in three maps,
        ''' split by the kind of value: text, number and date. getItems uses this class for each row
        ''' it loads.
        ''' </summary>
        Public Class GEVMItem
            Inherits GEItem

            Public Sub New()
                ' internalIDField reads from virtuemart_product_id while externalIDField reads
                ' from external_id. SaveRecord pairs them the other way round, writing the item's
                ' internalIdField into external_id.
                nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection From {
                    {"sku", "product_sku"},
                    {"internalIDField", "virtuemart_product_id"},
                    {"externalIDField", "external_id"},
                    {"quantityAvailableField", "product_in_stock"},
                    {"quantityOnOrderField", "product_ordered"},
                    {"version", "row_version"}
                }

                nvcRecordsetMapNumber = New System.Collections.Specialized.NameValueCollection From {
                    {"weightField", "product_weight"},
                    {"lengthField", "product_length"},
                    {"widthField", "product_width"},
                    {"heightField", "product_height"}
                }

                nvcRecordsetMapDate = New System.Collections.Specialized.NameValueCollection From {
                    {"createdDateField", "created_on"},
                    {"lastModifiedDateField", "modified_on"}
                }
            End Sub
        End Class

        ''' <summary>
        ''' Writes one generic item. The caller's bNewRecord is overwritten by the result of the SKU
        ''' lookup. Steps that succeed stay stored even when a later step fails and the method
        ''' returns False.
        ''' </summary>
        Public Function SaveRecord(grItem As RalleBex.Tables.GenericEntites.GEItem, bNewRecord As Boolean, oParams As RalleBex.GEItemParams, ByRef _LogErrors As RalleBex.clsErrorLogging) As Boolean
            Try

                ' Starts as True and is only ever cleared, so most later steps still run after one
                ' has failed.
                Dim bResult As Boolean = True

                Dim bOverwriteName As Boolean = False
                Dim bOverwriteDescription As Boolean = False
                ' A Nothing option counts as False, so the names and descriptions of existing
                ' products are kept unless the caller asks for them to be replaced.
                If Not IsNothing(oParams.UpdateNamesOnExisting) Then bOverwriteName = oParams.UpdateNamesOnExisting
                If Not IsNothing(oParams.UpdateDescriptionOnExisting) Then bOverwriteDescription = oParams.UpdateDescriptionOnExisting

                Dim bTransferImages As Boolean = False
                ' Without TransferImages, has_medias is still set below for items with a main
                ' image, but no media link is made.
                If Not IsNothing(oParams.TransferImages) Then bTransferImages = oParams.TransferImages
                'Stores the current item as a vmProduct

                Dim oProduct As New vm_product(modVirtuemart.JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                ' Every helper table shares this instance's connection and the module-wide prefix.
                Dim oProductLanguage As New vm_product_en_gb(modVirtuemart.JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                Dim oProductCategories As New vm_product_categories(modVirtuemart.JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                Dim oWebCategories As New vm_category(modVirtuemart.JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                Dim oCalcs As New vm_calcs(modVirtuemart.JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}

                ' oCart does the upload; its sFullImageURL and sThumbnailURL are read only after
                ' UploadImage succeeds.
                Dim oCart As New clsGenericCart()


                ' In Visual Basic, Nothing compares equal to "", so an item without a parent_sku
                ' is also handled here as a parent or stand-alone product. Any other value takes
                ' the variant branch.
                If grItem.parent_sku = "" Then ' this is a parent or singular item
                    With oProduct
                        .product_sku = grItem.sku

                        ' The lookup runs on a fresh oProduct, so its fields stay empty until Load
                        ' fills them for an existing row.
                        .virtuemart_product_id = .GetRecordID(.product_sku)

                        ' GetRecordID returns 0 when the SKU is not found and -1 when the query
                        ' fails. A
                        ' positive id means the product exists, so its stored row is loaded first
                        ' and only the fields set below change.
                        If .virtuemart_product_id < 0 Then
                            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Errors, "Unable to look up product", "Sku: " & grItem.sku)
                            Return False
                        End If
                        If .virtuemart_product_id > 0 Then
                            bNewRecord = False
                            .Load(.virtuemart_product_id, Nothing)
                        Else
                            bNewRecord = True
                        End If

                        ' These two fields are set on every pass through this branch, new or
                        ' existing, so each stored row carries the item's latest internal id and
                        ' version.
                        .external_id = grItem.internalIdField
                        .row_version = grItem.version

                        ' Only new products get the language defaults, the created date and the
                        ' fixed available date; existing products keep the values they have.
                        If .virtuemart_product_id = 0 Then  ' this is a first time setup so setup other fields
                            With oProductLanguage
                                If Not IsNothing(grItem.displayNameField) Then
                                    .product_name = grItem.displayNameField
                                End If
                                ' Both real CR LF pairs and the literal text \r\n become <br />
                                ' tags, so "a" CRLF "b" is stored as "a<br />b".
                                If Not IsNothing(grItem.salesDescriptionField) Then .product_s_desc = grItem.salesDescriptionField.Replace(vbCrLf, "<br />").Replace("\r\n", "<br />")
                                If Not IsNothing(grItem.webDescriptionField) Then .product_desc = grItem.webDescriptionField.Replace(vbCrLf, "<br />").Replace("\r\n", "<br />")
                                ' This marker tells the save loop below to pass the product id as
                                ' Store's second argument instead of copying it onto the row,
                                ' because for a new product the id is 0 until oProduct has been
                                ' stored.
                                .virtuemart_product_id = "{SPECIFIED}"
                                ' The slug is the lower-cased MakeSKUSafe form of the name. A
                                ' clash with an existing slug is handled by the retry in the save
                                ' loop.
                                .slug = clCommon.MakeSKUSafe(.product_name).ToLower

                            End With

                            .created_on = clCommon.MYSQLDateTime(Now)
                            .product_available_date = clCommon.MYSQLDateTime("1970-01-01")
                        Else
                            'Only set the Title etc if specified


                            If bOverwriteName Then
                                ' The name is overwritten with displayNameField as given, even
                                ' when that value is Nothing.
                                oProductLanguage.product_name = grItem.displayNameField

                            End If
                            If bOverwriteDescription Then
                                ' Existing products get <br/> with no space, while new products
                                ' get <br />.
                                If Not IsNothing(grItem.salesDescriptionField) Then oProductLanguage.product_s_desc = grItem.salesDescriptionField.Replace(vbCrLf, "<br/>").Replace("\r\n", "<br/>")
                                If Not IsNothing(grItem.webDescriptionField) Then oProductLanguage.product_desc = grItem.webDescriptionField.Replace(vbCrLf, "<br/>").Replace("\r\n", "<br/>")
                            End If

                            With oProductLanguage

                                ' Because the id is set directly, the marker is absent and the
                                ' save loop passes an empty id to Store.
                                .virtuemart_product_id = oProduct.virtuemart_product_id

                                ' The slug is rebuilt from the incoming display name on every save
                                ' of an existing product. The language row is stored only when one
                                ' of the overwrite options is on.
                                .slug = clCommon.MakeSKUSafe(grItem.displayNameField).ToLower

                            End With

                        End If


                        ' Val and Abs turn "-1" or "1" into 1 and "0" into 0, so these inputs
                        ' store the flag as 0 or 1.
                        If Not IsNothing(grItem.isActiveField) Then .published = Math.Abs(Val(grItem.isActiveField))
                        If Not IsNothing(grItem.quantityAvailableField) Then .product_in_stock = grItem.quantityAvailableField
                        If Not IsNothing(grItem.quantityOnOrderField) Then .product_ordered = grItem.quantityOnOrderField


                        ' Size fields change only when the item supplies them, so on an existing
                        ' product, which was loaded above, a partial item keeps the stored values.
                        If Not IsNothing(grItem.weightField) Then .product_weight = grItem.weightField
                        If Not IsNothing(grItem.lengthField) Then .product_length = grItem.lengthField
                        If Not IsNothing(grItem.widthField) Then .product_width = grItem.widthField
                        If Not IsNothing(grItem.heightField) Then .product_height = grItem.heightField

                        If Not IsNothing(grItem.manufacturer) Then
                            ' This flag is only ever raised here; the manufacturer link row itself
                            ' is written after the product has been stored.
                            .has_manufacturers = 1
                        End If


                        If Not IsNothing(grItem.lastModifiedDateField) Then .modified_on = grItem.lastModifiedDateField
                        If Not IsNothing(grItem.quantityAvailableField) Then .product_in_stock = grItem.quantityAvailableField

                        ' has_categories is set before Store so that it is saved together with the
                        ' product; the category link rows follow later.
                        If Not IsNothing(grItem.webCategoryIDs) Then .has_categories = 1

                        'Now save
                        If Not .Store(True, "", False) Then
                            ' The manufacturer, language, category and media steps all read
                            ' oProduct's id after this Store, so they run only when it succeeds.
                            ' The logged message is the first error recorded on the connection.
                            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Errors, Me._ConnectedDatabase._Connection.Errors(0).Description, "")
                            bResult = False
                        Else

                            If Not IsNothing(grItem.manufacturer) Then 'if manufacturer is set

                                Dim oManuf As New VirtueMart.V2.vm_manufacturer(JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = oProduct._ConnectedDatabase}
                                ' The manufacturer id is found by matching the item manufacturer's
                                ' internalIdField against external_id. The link row id is looked
                                ' up by virtuemart_product_id before Store.
                                Dim oProductMan As New VirtueMart.V2.vm_product_manufacturers(JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = oProduct._ConnectedDatabase}
                                'set the manufacturer id

                                oProductMan.virtuemart_manufacturer_id =
                                           oManuf.getInternalID(grItem.manufacturer.internalIdField, "external_id")
                                oProductMan.virtuemart_product_id = .virtuemart_product_id
                                oProductMan.id = oProductMan.getInternalID(.virtuemart_product_id, "virtuemart_product_id")
                                If Not oProductMan.Store(True, "", False) Then
                                    ' A failed manufacturer link is logged with the manufacturer
                                    ' id, but the language, category and media steps still run.
                                    _LogErrors.AddGenericError(New ErrorLogAddition With {.exException = Nothing, .sExplanation = "Unable to store Manufacturer ID", .sComponentModuleName = System.Reflection.MethodInfo.GetCurrentMethod.Name, .sComponentFunctionName = System.Reflection.MethodInfo.GetCurrentMethod.Name, .clServerity = ErrorSeverity.Errors, .iErrorID = 10000001, .sID = oProductMan.virtuemart_manufacturer_id})
                                    bResult = False
                                End If

                            End If

                            ' Save the product Name for the catalogue
                            If bNewRecord Or bOverwriteDescription Or bOverwriteName Then
                                ' The language row is written only for new products, or when names
                                ' or descriptions are to be overwritten. Otherwise the existing
                                ' row is left untouched.
                                Dim iRetries As Integer = 0
                                ' The loop runs at most twice: once normally, and once more after
                                ' a duplicate error has changed the slug. Every other path reaches
                                ' Exit Do.
                                Do
                                    Dim sProdID = ""
                                    ' For a new product the marker remains on every pass,
                                    ' including the retry, so the id always goes to Store as its
                                    ' second argument.
                                    If oProductLanguage.virtuemart_product_id <> "{SPECIFIED}" Then
                                        oProductLanguage.virtuemart_product_id = oProduct.virtuemart_product_id
                                    Else
                                        sProdID = oProduct.virtuemart_product_id
                                    End If
                                    If Not oProductLanguage.Store(True, sProdID, False) Then
                                        If oProductLanguage._ConnectedDatabase.LogErrors.ErrorCount > 0 Then

                                            For Each oLogEntry In oProductLanguage._ConnectedDatabase.LogErrors.LogEntries
                                                ' CompareMethod.Text also matches "Duplicate" or
                                                ' "DUPLICATE". Only the first pass retries; a second
                                                ' duplicate error falls through to the logging
                                                ' below.
                                                If InStr(oLogEntry.Message, "duplicate", CompareMethod.Text) > 0 And iRetries = 0 Then
                                                    ' add an identifiable token to the slug
                                                    oProductLanguage.slug = oProductLanguage.slug & "_" & clCommon.MakeSKUSafe(oProduct.product_sku).ToLower
                                                    ' The log is cleared before retrying so that the old
                                                    ' duplicate entry is not seen again if the retry
                                                    ' also fails.
                                                    oProductLanguage._ConnectedDatabase.LogErrors.ResetLog()
                                                    iRetries += 1 'prevent a loop
                                                    ' Continue Do restarts the Do loop from inside the
                                                    ' For Each, leaving the loop over log entries at
                                                    ' once.
                                                    Continue Do


                                                End If

                                                ' Each remaining entry is copied into the caller's
                                                ' log under the item's SKU, together with its inner
                                                ' exception when there is one.
                                                If Not IsNothing(oLogEntry.InnerException) Then
                                                    _LogErrors.AddGenericError(New ErrorLogAddition With {.exException = oLogEntry.InnerException, .sComponentModuleName = Me.GetType.Name, .sComponentFunctionName = System.Reflection.MethodInfo.GetCurrentMethod.Name, .clServerity = ErrorSeverity.Errors, .sExplanation = "Unable to save product description", .iErrorID = 10000002, .sID = grItem.sku})
                                                Else
                                                    _LogErrors.AddGenericError(New ErrorLogAddition With {.exException = Nothing, .sComponentFunctionName = System.Reflection.MethodInfo.GetCurrentMethod.Name, .sComponentModuleName = Me.GetType.Name, .clServerity = ErrorSeverity.Errors, .sExplanation = "Unable to save product description", .iErrorID = 10000002, .sID = grItem.sku})
                                                End If
                                            Next
                                            ' The connection object is shared with oProduct and
                                            ' the other helpers, so clearing it here also clears
                                            ' any entries they would see.
                                            oProductLanguage._ConnectedDatabase.LogErrors.ResetLog()

                                        Else
                                            _LogErrors.AddGenericError(New ErrorLogAddition With {.exException = Nothing, .sExplanation = "Unable to save product description", .sComponentFunctionName = System.Reflection.MethodInfo.GetCurrentMethod.Name, .sComponentModuleName = Me.GetType.Name, .clServerity = ErrorSeverity.Errors, .iErrorID = 10000001})
                                        End If

                                        ' If the description cannot be saved, Remove is called on
                                        ' a product newly stored above and the whole item counts as
                                        ' failed.
                                        If bNewRecord Then oProduct.Remove()
                                        ' The outer flag is cleared, but the category and media
                                        ' steps below still run.
                                        bResult = False
                                    Else
                                        oProductLanguage.SetPrimaryID(.virtuemart_product_id)

                                    End If
                                    Exit Do
                                Loop
                            End If


                            'Add the categories that the item is linked to (both primary and additional)

                            oProductCategories._ConnectedDatabase = _ConnectedDatabase
                            ' All category links of the product are removed first, so the links
                            ' stored below replace the old set rather than adding to it. An item
                            ' with no webCategoryIDs ends up with no links.
                            oProductCategories.RemoveProductEntries(oProduct.virtuemart_product_id)

                            If Not IsNothing(grItem.webCategoryIDs) Then
                                .has_categories = 1
                                For Each oWebCat In grItem.webCategoryIDs

                                    Dim iOwebcatID As Integer = 0


                                    Try

                                        ' A new link object for each category stops ids from the
                                        ' previous pass from carrying into this one's Store.
                                        oProductCategories = New vm_product_categories(JOOMLA_TABLE_HEADER)
                                        With oProductCategories
                                            ._ConnectedDatabase = _ConnectedDatabase

                                            .ordering = 0

                                            If Not IsNothing(oWebCat.externalIdField) Then
                                                ' Val turns "12" into 12, which is then used
                                                ' directly as the category id. Text such as "abc" or
                                                ' "0" gives 0, which falls back to the lookup by
                                                ' internalIdField.
                                                iOwebcatID = Val(oWebCat.externalIdField)

                                            End If

                                            If iOwebcatID > 0 Then
                                                .virtuemart_category_id = oWebCat.externalIdField
                                            Else

                                                ' The category table is searched with the item's
                                                ' internal id. If the result is not positive, this
                                                ' category is skipped below.
                                                .virtuemart_category_id = oWebCategories.GetRecordID(oWebCat.internalIdField)

                                            End If
                                            .virtuemart_product_id = oProduct.virtuemart_product_id
                                            ' The product of the two ids is positive when both are
                                            ' positive. For example, category 7 with product 42
                                            ' gives 294 and the link is stored, while category 0
                                            ' gives 0 and the link is skipped.
                                            If (.virtuemart_category_id * .virtuemart_product_id) > 0 Then
                                                ' The id is looked up for the product and category
                                                ' pair, so Store receives any existing id for that
                                                ' same pair.
                                                .id = .getID(.virtuemart_product_id, .virtuemart_category_id)

                                                If Not .Store(True, "", False) Then
                                                    _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Errors, "Unable to add primary category to item", "Sku: " & grItem.sku)
                                                    bResult = False
                                                End If
                                            End If


                                        End With


                                    Catch ex As Exception

                                        ' A failure on one category is logged with its parsed id,
                                        ' and the loop moves on to the next category.
                                        _LogErrors.AddGenericErrorOld(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unable to add category to product", "Product: " & oProduct.virtuemart_product_id & ", Category ID: " & iOwebcatID)
                                        bResult = False
                                    End Try

                                Next

                            End If
                            ' has_medias is set for every item with a main image. It reaches the
                            ' database only through the Store that follows a successful media
                            ' link.
                            If Not IsNothing(grItem.mainImage) Then
                                .has_medias = 1

                                'generate a Media entity if we are uploading images
                                If Not IsNothing(grItem.mainImage) And bTransferImages Then
                                    ' UploadThumbnail is set on the caller's params object, so it
                                    ' stays True for any later items that share it.
                                    oParams.UploadThumbnail = True

                                    If oCart.UploadImage(grItem, oParams, False) Then

                                        ' A failed media link ends SaveRecord with False at once;
                                        ' the product, language and category rows written above
                                        ' stay stored.
                                        If Not CreateMediaLink(grItem.sku, oProduct.virtuemart_product_id, oCart.sFullImageURL, oCart.sThumbnailURL, oParams) Then
                                            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unable to create link to media for product (Product ID: " & oProduct.virtuemart_product_id & ")", "Sku: " & grItem.sku)
                                            Return False
                                        Else
                                            oProduct.row_version = grItem.version


                                        End If
                                        ' This second Store saves has_medias with the product once
                                        ' the media link has succeeded; its result is not checked.
                                        .Store(True, "", False)
                                    Else
                                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Errors, "Unable to transfer image for " & grItem.sku, "")
                                        bResult = False
                                    End If
                                End If
                            End If

                        End If

                    End With

                Else
                    ' this is a variant or a second item

                    If oProduct.GetRecordID(grItem.parent_sku) <= 0 Then
                        ' This branch only checks that the parent exists. A lookup result of 0
                        ' (missing parent) and -1 (failed query) both log this error.
                        _LogErrors.AddGenericError(New ErrorLogAddition With {.exException = Nothing, .sComponentModuleName = Me.GetType.Name, .sComponentFunctionName = System.Reflection.MethodInfo.GetCurrentMethod.Name, .clServerity = ErrorSeverity.Errors, .sExplanation = "Parent ID " & grItem.parent_sku & "  Not found for Item", .iErrorID = 20000001, .sID = "Sku: " & grItem.sku})
                        bResult = False
                    End If

                End If

                Return bResult
            Catch ex As Exception
                ' Any exception from the steps above lands here and returns False; rows already
                ' stored are kept.
                _LogErrors.AddGenericError(New ErrorLogAddition With {.exException = ex, .sComponentModuleName = Me.GetType.Name, .sComponentFunctionName = System.Reflection.MethodInfo.GetCurrentMethod.Name, .clServerity = ErrorSeverity.Errors, .sExplanation = "Unhandled Error", .iErrorID = GenericErrorIDs.UnhandledError, .sID = "Sku: " & grItem.sku})
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Returns the key of the first row whose product_sku matches, 0 when there is no match or
        ''' the table is Nothing, and -1 when the query throws. SaveRecord relies on the difference
        ''' between 0 and -1.
        ''' </summary>
        Public Function GetRecordID(sProductSku As String) As Integer
            Try

                Dim sSql = "SELECT " & SafeName(_INDEX_FIELD) & " FROM " & SafeName(_INPUT_TABLE) & " WHERE product_sku = '" & clCommon.MYSQLText(sProductSku) & "' "
                Dim dt As DataTable = GetDataTable(sSql)
                If Not IsNothing(dt) Then
                    For Each r As DataRow In dt.Rows
                        ' Only the first row is read, and its value is converted to Integer on
                        ' return.
                        Return r(_INDEX_FIELD)
                    Next
                End If
                Return 0
            Catch ex As Exception
                Return -1
            End Try
        End Function


        ''' <summary>
        ''' Unlike GetRecordID, every failure here gives 0, so callers can't tell a missing SKU from
        ''' a failed query.
        ''' </summary>
        Public Overridable Function GetProductID(product_sku As String, Optional bUseCache As Boolean = False) As Integer
            Try
                If bUseCache Then
                    If IsNothing(__product_ids) Then
                        ' If the cache can't be built, the lookup is repeated once without the
                        ' cache.
                        If Not GetCacheProductIDs() Then
                            Return GetProductID(product_sku, False)
                        End If
                    End If
                    ' The Hashtable indexer returns Nothing for an unknown SKU, so ToString throws
                    ' and the Catch turns the miss into 0. A hit such as "42" is converted to 42.
                    Return __product_ids.Item(product_sku).ToString
                Else


                    Dim sSql As String = "SELECT " & SafeName(_INDEX_FIELD) & " as id FROM " & SafeName(_INPUT_TABLE) & " WHERE product_sku = '" & clCommon.MYSQLText(product_sku) & "' "

                    Dim dt As DataTable = _ConnectedDatabase.getDataTable(sSql, "")
                    If dt.Rows.Count > 0 Then

                        ' Val of the id text gives the Integer result; when there is no row, the
                        ' method falls through to 0.
                        Return Val(dt.Rows(0)("id").ToString)
                    End If

                End If
                Return 0

            Catch ex As Exception
                Return 0
            End Try

        End Function

        ''' <summary>
        ''' Rebuilds the SKU cache from every row on each call and skips blank SKUs. When two rows
        ''' share a SKU, the Add for the second one throws and is ignored, so the first row read
        ''' wins. Keys are case-sensitive, because Hashtable compares strings that way by default.
        ''' </summary>
        Public Function GetCacheProductIDs() As Boolean
            Try
                ' The table is replaced before the query runs. After a failed query the cache is
                ' therefore an empty table, and GetProductID, finding it set, does not try to load
                ' it again.
                __product_ids = New Hashtable
                Dim sSql As String = "SELECT " & SafeName(_INDEX_FIELD) & ", product_sku FROM " & SafeName(_INPUT_TABLE) & "; "
                Dim dt As DataTable = GetDataTable(sSql)
                For Each dr As DataRow In dt.Rows
                    If dr("product_sku").ToString.Trim.Length > 0 Then
                        Try
                            __product_ids.Add(dr("product_sku").ToString, dr(_INDEX_FIELD).ToString)

                        Catch ex As Exception

                        End Try
                    End If
                Next

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Writes the product_in_stock and virtuemart_product_id values already held on this
        ''' instance, and zeroes product_ordered, in one UPDATE on the output table. Both values
        ''' must be set, because they are placed straight into the SQL. Returns ExecuteSQL's result,
        ''' or False on an exception.
        ''' </summary>
        Public Function SetStock() As Boolean
            Try

                Dim sSql As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET product_in_stock = " & Me.product_in_stock & ", product_ordered = 0 WHERE " & SafeName(_INDEX_FIELD) & " = " & Me.virtuemart_product_id & ";"
                Return ExecuteSQL(sSql, False)
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Makes the published flag follow the given list: every product carrying an external_id is
        ''' unpublished, then products whose SKU is in the list are published again. Products
        ''' without an external_id are published if listed but are never unpublished here.
        ''' </summary>
        Public Overridable Function ActivateProducts(lProducts As List(Of GEItem)) As Boolean
            Try
                ' An empty list changes nothing and returns True, so it can't unpublish every
                ' product.
                If lProducts.Count > 0 Then ' only disable the items if we have got a list of some sort to reenable

                    Dim sSql As String
                    Dim l As New List(Of String)
                    ' SKUs are de-duplicated and items without a SKU are skipped.
                    For Each oPr In lProducts
                        If Not IsNothing(oPr.sku) Then
                            If l.Contains(oPr.sku) = False Then l.Add(oPr.sku)
                        End If
                    Next

                    'disable all products
                    sSql = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET published = 0 WHERE external_id <> 0 AND external_id IS NOT NULL;"
                    ' The unpublish runs before the publish so that listed products end up
                    ' published. Neither update's result is checked; True is returned unless an
                    ' exception escapes.
                    _ConnectedDatabase.ExecuteSQL(sSql, False)


                    ' Each SKU is escaped by MYSQLText before joining, so the items A, B, A give
                    ' IN ('A','B').
                    sSql = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET published = 1 WHERE product_sku IN ('" & String.Join("','", l.Select(Function(sSku) clCommon.MYSQLText(sSku)).ToArray) & "');"
                    _ConnectedDatabase.ExecuteSQL(sSql, False)

                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Does no work and always returns True.
        ''' </summary>
        Public Overridable Function DeactivateProducts() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Collects the ids of products with has_discount = 1 into a comma list, splits it back
        ''' into an array and passes it to RemoveOldSpecialCategories, whose result is returned. Ids
        ''' 3 and 9 give {"3","9"}. With no such products the array holds one empty string, because
        ''' splitting "" yields one element.
        ''' </summary>
        Public Overridable Function FinalizeSpecials() As Boolean

            Try
                Dim sSql As String = "SELECT virtuemart_product_id FROM " & SafeName(_INPUT_TABLE) & " WHERE has_discount = 1;"
                Dim dt = GetDataTable(sSql)
                Dim l As String = ""
                For Each dr As DataRow In dt.Rows
                    If l = "" Then l = dr("virtuemart_product_id") Else l = l & "," & dr("virtuemart_product_id")
                Next

                Dim oCat As New vm_category(modVirtuemart.JOOMLA_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                Return oCat.RemoveOldSpecialCategories(l.Split(","))

            Catch ex As Exception
                ' The rethrown exception carries the caught message and the caught exception's
                ' InnerException, not the caught exception itself.
                Throw New Exception(ex.Message, ex.InnerException)
            End Try


        End Function

        ''' <summary>
        ''' Replaces the product's media links with one link to a media row, either found by folder
        ''' plus SKU or created from the uploaded URLs. Returns False when the media row can't be
        ''' found or stored, or on any exception; otherwise returns the result of storing the link
        ''' row.
        ''' </summary>
        Public Overridable Function CreateMediaLink(sSKU As String, iProductID As Integer, sFullImagePath As String, sThumbnailPath As String, oParams As RalleBex.GEItemParams) As Boolean
            Try

                Dim sProductMediaPath = oParams.WebImagePath
                'if this is an absolute path rather than relative to the site - remove the prefix '/'


                If Left(sProductMediaPath, 1) = "/" Then sProductMediaPath = Right(sProductMediaPath, sProductMediaPath.Length - 1)

                ' A leading slash is stripped and a trailing one added, so "/images/products"
                ' becomes "images/products/" before the SKU is appended for the lookup.
                If Right(sProductMediaPath, 1) <> "/" Then sProductMediaPath = sProductMediaPath & "/"

                Dim oVMMedia As New vm_media() With {._ConnectedDatabase = _ConnectedDatabase}
                With oVMMedia

                    ' The product's existing media links are removed first, so the product ends up
                    ' with only the link made below.
                    .RemoveProductMedias(iProductID)

                    ' The media row is looked up by the normalized folder plus SKU. A result of 0
                    ' means no row was found, and a new one is stored.
                    Dim iMediaID As Integer = .GetMediaID(sProductMediaPath & sSKU, oParams)
                    If iMediaID = 0 Then
                        With oVMMedia
                            .virtuemart_vendor_id = "1"
                            ' The title is the upper-cased SKU, so "ab12" gives "AB12_product".
                            ' Each new row is a published JPEG product image of vendor 1.
                            .file_title = sSKU.ToUpper & "_product"
                            .file_mimetype = "image/jpeg"
                            .file_type = "product"
                            .created_on = Now
                            .file_url = sFullImagePath
                            .file_url_thumb = sThumbnailPath
                            .published = "1"

                            If Not .Store(False, "", False) Then Return False

                            ' The new media id is read back from the row after Store.
                            iMediaID = .virtuemart_media_id
                        End With
                    End If
                    If iMediaID > 0 Then
                        ' The link table name is built here from the module prefix, because this
                        ' constructor takes the full name.
                        Dim oProductMedia As New vm_productmedia(modVirtuemart.JOOMLA_TABLE_HEADER & "virtuemart_product_medias", "id", modVirtuemart.JOOMLA_TABLE_HEADER & "virtuemart_product_medias")

                        oProductMedia._ConnectedDatabase = _ConnectedDatabase
                        ' Load receives the id of any existing link for this product and media
                        ' pair, so that row is loaded before its fields are set.
                        oProductMedia.Load(oProductMedia.GetID(iProductID, iMediaID), "")

                        oProductMedia.virtuemart_product_id = iProductID
                        oProductMedia.virtuemart_media_id = iMediaID
                        ' An ordering below 1, such as 0 on a fresh row, becomes 1; a higher
                        ' stored ordering is kept.
                        If oProductMedia.ordering < 1 Then oProductMedia.ordering = 1
                        Return oProductMedia.Store(True, "", False)
                    Else
                        Return False
                    End If

                End With

            Catch ex As Exception

                Return False
            End Try
        End Function


    End Class

End Namespace
