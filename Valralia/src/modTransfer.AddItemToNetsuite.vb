' Builds a NetSuite item record from one accounting recordset row and the matching VirtueMart
' product, then submits it through the shared NetSuite connection. The item number is looked up in
' the shop database. The row's flags choose the item class. Shared defaults, vendor, tax, pricing
' and bin data are then set, and custom fields are filled from the product's size, weight,
' manufacturer, categories and parsed description HTML. Image and PDF files already in the
' NetSuite file cabinet are linked by name. Every failure path appends a CRLF-terminated line to
' the caller's sFailure and returns Nothing.
Imports System.IO
Imports System.Data.OleDb
Imports System.Web
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports ADODB
Imports System.Drawing.Imaging
Imports MYOB.AccountRight.SDK.Services.Sale.InvoiceLine
Imports MYOB.AccountRight.SDK.Services.Sale.Invoice
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Contracts.Version2.Sale
Imports MYOB.AccountRight.SDK.Contracts.Version2.Outa
Imports WooCommerceNET
Imports WooCommerceNET.WooCommerce.v3
Imports RalleBex
Imports RalleBex.Tables.NetsuiteTables

Partial Module modTransfer
#Region "Transfer to Netsuite"
	''' <summary>
	''' Returns RunAdd's WriteResponse, or Nothing on any failure. Some description-parsing errors
	''' only add a line to sFailure and still let the item be sent. VendorList and
	''' ManufacturerRecords are only read, matched by name against the supplier and manufacturer.
	''' </summary>
	Private Function AddItemToNetsuite(ByRef rstRecordset As ADODB.Recordset, VendorList As List(Of com.netsuite.webservices.Vendor), ManufacturerRecords As List(Of com.netsuite.webservices.CustomRecord), ByRef sFailure As String) As com.netsuite.webservices.WriteResponse

		Try
			' Tables are named with the configured prefix, except product_margins. GROUP BY
			' product id with GROUP_CONCAT turns the one-to-many category join into one
			' comma-separated column.
			Dim Prefix As String = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
			' Backslashes are doubled before quotes are doubled, so ItemNumber O'Brien\1 becomes
			' O''Brien\\1 inside the literal.
			Dim sSQL As String = "SELECT p.*, e.*, me.*, pmr.margin, GROUP_CONCAT(pc.virtuemart_category_id) AS website_categories FROM " & Prefix & "virtuemart_products AS p " &
								 " JOIN " & Prefix & "virtuemart_products_en_gb AS e ON p.virtuemart_product_id = e.virtuemart_product_id " &
								 " LEFT JOIN " & Prefix & "virtuemart_product_manufacturers AS pm ON pm.virtuemart_product_id = p.virtuemart_product_id " &
								 " LEFT JOIN " & Prefix & "virtuemart_manufacturers_en_gb AS me ON me.virtuemart_manufacturer_id = pm.virtuemart_manufacturer_id " &
								 " LEFT JOIN " & Prefix & "virtuemart_product_categories AS pc ON pc.virtuemart_product_id = p.virtuemart_product_id " &
								 " LEFT JOIN product_margins AS pmr ON pmr.sku = p.product_sku " &
								 " WHERE product_sku = '" & rstRecordset.Fields("ItemNumber").Value.ToString.Replace("\", "\\").Replace("'", "''") & "'" &
								 " GROUP BY p.virtuemart_product_id"

			' Only row 0 is read from here on, so a duplicated SKU uses whichever product the
			' database returns first.
			Dim ds As DataTable = MYSQLDB.getDataTable(sSQL, "")

			' A missing product stops the transfer before any NetSuite call is made.
			If ds.Rows.Count < 1 Then
				sFailure &= "Item is not in the website, " & rstRecordset.Fields("ItemNumber").Value.ToString & vbCrLf
				Return Nothing
			End If

            'Read all the custom fields that need adding
            Dim dtCustomFields As DataTable = MYSQLDB.getDataTable("SELECT cfav.customsforall_value_name as cf_value, cfav.virtuemart_custom_id, cfav.external_id " &
                                                                   " FROM " & Prefix & "virtuemart_product_customfields as pcf  " &
                                                                   " LEFT JOIN " & Prefix & "virtuemart_product_custom_plg_customsforall AS cfa ON cfa.customfield_id = pcf.virtuemart_customfield_id " &
                                                                   " LEFT JOIN " & Prefix & "virtuemart_custom_plg_customsforall_values AS cfav ON cfav.customsforall_value_id = cfa.customsforall_value_id " &
                                                                   " WHERE pcf.virtuemart_product_id = " & ds.Rows(0)("virtuemart_product_id") & " AND cfav.virtuemart_custom_id IS NOT NULL ORDER BY cfav.virtuemart_custom_id", "")

            ' nsItem is typed Object, so every member set below is bound at run time against
            ' whichever item class is chosen here.
            Dim nsItem As Object = Nothing
            Dim serItem As New com.netsuite.webservices.SerializedInventoryItem
            Dim bIsInventoried As Boolean = True
            Dim bIsSold As Boolean = True
            Dim bIsBought As Boolean = True

            ' Inventoried rows pick serialized or plain inventory items by the listed
            ' CustomList2ID values. The flags set here gate the vendor, sales, pricing and bin
            ' sections later on.
            If rstRecordset.Fields("ItemIsInventoried").Value = "Y" Then
				Select Case rstRecordset.Fields("CustomList2ID").Value
					Case 123, 124, 125, 126, 127, 213, 347
						nsItem = New com.netsuite.webservices.SerializedInventoryItem
					Case Else
						nsItem = New com.netsuite.webservices.InventoryItem
				End Select
			Else
				bIsInventoried = False
				' Select Case True runs the first branch whose condition holds. Sold Y with bought
				' Y gives a resale item, Y with N gives a sale item, and N with Y gives a purchase
				' item.
				Select Case True
					Case rstRecordset.Fields("ItemIsSold").Value = "Y" And rstRecordset.Fields("ItemIsBought").Value = "Y"
						nsItem = New com.netsuite.webservices.NonInventoryResaleItem

					Case rstRecordset.Fields("ItemIsSold").Value = "Y" And rstRecordset.Fields("ItemIsBought").Value = "N"
						bIsBought = False
						nsItem = New com.netsuite.webservices.NonInventorySaleItem

					Case rstRecordset.Fields("ItemIsSold").Value = "N" And rstRecordset.Fields("ItemIsBought").Value = "Y"
						bIsSold = False
						nsItem = New com.netsuite.webservices.NonInventoryPurchaseItem
					' Both flags N, or any value other than Y or N, cannot be mapped to an item
					' class.
					Case Else
						sFailure &= "Unable to transfer item " & rstRecordset.Fields("ItemNumber").Value.ToString & ", can't determine item type." & vbCrLf
						Return Nothing
				End Select
			End If
			' Under late binding, assigning a member that the chosen class lacks throws at run
			' time. That is why several assignments below sit in their own Try with an empty
			' Catch, so the remaining fields are still set.
			With nsItem
				'Default values
				.customfieldlist = serItem.customFieldList
                ' The external id links back to the source row, for example ItemID 57 gives M:57.
                .externalId = "M:" & rstRecordset.Fields("ItemID").Value
				.itemId = rstRecordset.Fields("ItemNumber").Value.ToString
                ' If either field cannot be set, the other is skipped too, because both sit in one
                ' Try.
                Try
                    .quantityReorderUnits = rstRecordset.Fields("DefaultReorderQuantity").Value.ToString
                    .lastPurchasePrice = rstRecordset.Fields("TaxInclusiveLastPurchasePrice").Value.ToString
                Catch ex As Exception

                End Try

                ' Location, department and class get fixed internal ids for every item type.
                .location = New com.netsuite.webservices.RecordRef
				.location.internalId = "4"
				.department = New com.netsuite.webservices.RecordRef
				.department.internalId = "3"
                .class = New com.netsuite.webservices.RecordRef
                .class.internalId = "1"

                ' The new vendor entry is always read back at GetUpperBound(0), the slot
                ' AddToArray has just appended.
                If bIsBought Then
                    .itemVendorList = New com.netsuite.webservices.ItemVendorList
                    AddToArray(.itemVendorList.itemVendor, New com.netsuite.webservices.ItemVendor)
                    .itemVendorList.itemVendor(.itemVendorList.itemVendor.GetUpperBound(0)).preferredVendor = True
                    .itemVendorList.itemVendor(.itemVendorList.itemVendor.GetUpperBound(0)).preferredVendorSpecified = True
                    .itemVendorList.itemVendor(.itemVendorList.itemVendor.GetUpperBound(0)).vendor = New com.netsuite.webservices.RecordRef

                    ' A vendor matches when clCommon.Right of its company name, taken at the
                    ' supplier name's length, equals the supplier name, compared trimmed and
                    ' upper-cased. The first match wins. If no vendor matches, internalId stays
                    ' unset, and the item-level vendor below gets the same value.
                    For Each objvendor As com.netsuite.webservices.Vendor In VendorList
                        If clCommon.Right(objvendor.companyName, rstRecordset.Fields("SupplierName").Value.ToString.Length).Trim.ToUpper = rstRecordset.Fields("SupplierName").Value.ToString.Trim.ToUpper Then
                            .itemVendorList.itemVendor(.itemVendorList.itemVendor.GetUpperBound(0)).vendor.internalId = objvendor.internalId
                            Exit For
                        End If
                    Next
                    ' SupplierItemNumber fills both the vendor code here and vendorName below.
                    .itemVendorList.itemVendor(.itemVendorList.itemVendor.GetUpperBound(0)).vendorCode = rstRecordset.Fields("SupplierItemNumber").Value

                    .itemVendorList.itemVendor(.itemVendorList.itemVendor.GetUpperBound(0)).vendor.type = com.netsuite.webservices.RecordType.vendor
                    .itemVendorList.itemVendor(.itemVendorList.itemVendor.GetUpperBound(0)).vendor.typeSpecified = True
                    .vendor = New com.netsuite.webservices.RecordRef
                    .vendor.internalId = .itemVendorList.itemVendor(.itemVendorList.itemVendor.GetUpperBound(0)).vendor.internalId
                    .vendor.type = com.netsuite.webservices.RecordType.vendor
                    .vendor.typeSpecified = True
                    .vendorName = rstRecordset.Fields("SupplierItemNumber").Value.ToString

                    .purchaseTaxCode = New com.netsuite.webservices.RecordRef
                    .purchaseTaxCode.internalId = "9"
                    ' Val reads the leading number, so "12.50" gives 12.5 and a non-numeric value
                    ' gives 0.
                    .cost = Val(rstRecordset.Fields("TaxExclusiveLastPurchasePrice").Value)
                    Try
                        .expenseAccount = New com.netsuite.webservices.RecordRef
                        .expenseAccount.internalId = "212"
                    Catch ex As Exception

                    End Try

                End If


				' Landed-cost tracking and the preferred location apply only to inventoried items.
				If bIsInventoried Then
					.trackLandedCost = True
					.trackLandedCostSpecified = True
					.preferredLocation = New com.netsuite.webservices.RecordRef
					.preferredLocation.internalId = "4"
				End If
				.pricesIncludeTax = False
				.pricesIncludeTaxSpecified = True

				' Sale-side fields are set only when the item is sold. The short product
				' description becomes the sales description.
				If bIsSold Then
					.salesTaxCode = New com.netsuite.webservices.RecordRef
					.salesTaxCode.internalId = "7"
					.salesDescription = ds.Rows(0).Item("product_s_desc")
                    Try
                        .copyDescription = True
                        .copyDescriptionSpecified = True
                    Catch ex As Exception

                    End Try
                    Try
                        .incomeAccount = New com.netsuite.webservices.RecordRef
                        .incomeAccount.internalId = "54"
                    Catch ex As Exception

                    End Try

                End If
            serItem = New com.netsuite.webservices.SerializedInventoryItem

            ' Height, length, width and weight go into double custom fields, each appended to the
            ' item's custom field list.
            Dim dHeight As New com.netsuite.webservices.DoubleCustomFieldRef
            dHeight.value = ds.Rows(0).Item("product_height")
            dHeight.scriptId = "custitem_item_volumetric_height"
            AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, dHeight)

            Dim dLength As New com.netsuite.webservices.DoubleCustomFieldRef
            dLength.scriptId = "custitem_item_volumetric_length"
            dLength.value = ds.Rows(0).Item("product_length")
            AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, dLength)

            Dim dWidth As New com.netsuite.webservices.DoubleCustomFieldRef
            dWidth.scriptId = "custitem_item_volumetric_width"
            dWidth.value = ds.Rows(0).Item("product_width")
            AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, dWidth)

            Dim dWeight As New com.netsuite.webservices.DoubleCustomFieldRef
            dWeight.scriptId = "custitem_item_volumetric_weight"
            dWeight.value = ds.Rows(0).Item("product_weight")

            ' The product of the three dimensions times 200 feeds the weight below. For example,
            ' 0.1 × 0.2 × 0.3 × 200 = 1.2.
            Dim line_weight As Double = ds.Rows(0).Item("product_height") * ds.Rows(0).Item("product_length") * ds.Rows(0).Item("product_width") * 200
            AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, dWeight)
			nsItem.metaTagHtml = ds.Rows(0).Item("metadesc")
			nsItem.searchKeywords = ds.Rows(0).Item("metakey")
			nsItem.pageTitle = ds.Rows(0).Item("customtitle")
			nsItem.storeDetailedDescription = ds.Rows(0).Item("product_desc")

			' The length test uses the trimmed name, so a 75-character name becomes its first 57
			' characters plus "...", 60 in all.
			If ds.Rows(0).Item("product_name").ToString.Trim.Length > 60 Then
				nsItem.displayName = ds.Rows(0).Item("product_name").Trim.Substring(0, 57) & "..."
			Else
				nsItem.displayName = ds.Rows(0).Item("product_name").Trim
			End If

            ' The larger of the stored weight and the dimension figure is kept, rounded to 2
            ' places. Weight 0.8 with the 1.2 figure gives 1.2, in kilograms.
            nsItem.weight = Math.Round(Math.Max(CType(ds.Rows(0).Item("product_weight"), Double), line_weight), 2)
            nsItem.weightSpecified = True
            nsItem.weightUnit = com.netsuite.webservices.ItemWeightUnit._kg
            nsItem.weightUnitSpecified = True

            ' Manufacturer names are compared trimmed and lower-cased against the custom records.
            ' The first match fills both the value and the field internalId.
            Dim slManufacturer As New com.netsuite.webservices.SelectCustomFieldRef
			slManufacturer.scriptId = "custitem_item_manufacturer_list"

            For Each rCustom As com.netsuite.webservices.CustomRecord In ManufacturerRecords
                If rCustom.name.ToLower.Trim = ds.Rows(0).Item("mf_name").ToString.ToLower.Trim Then
                    Dim lMan As New com.netsuite.webservices.ListOrRecordRef
                    lMan.internalId = rCustom.internalId
                    slManufacturer.value = lMan
                    slManufacturer.internalId = 652
                    Exit For

                End If
            Next
            ' The test depends on internalId having been set inside the loop. An unknown or empty
            ' manufacturer name ends the transfer here.
            If Not slManufacturer.internalId > 0 Then
				sFailure &= "No Manufacturer set for Item " & rstRecordset.Fields("ItemNumber").Value & vbCrLf
				Return Nothing
			End If

			AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, slManufacturer)

			Dim sDescriptionHtml As String = ds.Rows(0).Item("product_desc")
			Dim sSpecification As String = ""
			Dim sBoxContents As String = ""
			Dim sDescriptionBuilder As String() = Nothing
			Dim sFeatures As String = ""

			' The description tab is cut out in three steps. First the text after the tab marker
			' is taken. Then it is cut before the spec div. Then it is split at the features
			' header. The text before the header becomes the store description.
			If InStr(sDescriptionHtml, "description_tab") Then
				Try
					sDescriptionBuilder = sDescriptionHtml.Split(New String() {"id=""description_tab"">"}, StringSplitOptions.None)
                    sDescriptionBuilder = sDescriptionBuilder(1).Split(New String() {"<div class=""landera_pd_det_spec"""}, StringSplitOptions.None)
					sDescriptionBuilder = sDescriptionBuilder(0).Split(New String() {"<div class='landera_pd_det_desc_features_header'>"}, StringSplitOptions.None)
                    nsItem.storeDescription = sDescriptionBuilder(0)

                    ' A features header gives a second piece, which is split at each </li>.
                    If sDescriptionBuilder.GetUpperBound(0) > 0 Then
						'Set description and features:
						sDescriptionBuilder = sDescriptionBuilder(1).Split(New String() {"</li>"}, StringSplitOptions.None)

						For Each sFeature As String In sDescriptionBuilder
                            Try
                                ' Only the text after <li> in each piece is kept, one feature per
                                ' line. A piece with no <li>, such as the tail after the last
                                ' </li>, throws and is skipped.
                                sFeatures &= sFeature.Split(New String() {"<li>"}, StringSplitOptions.None)(1) & vbCrLf

                            Catch ex As Exception
                            End Try
                        Next

                    End If
				Catch ex As Exception
					sFailure &= rstRecordset.Fields("ItemNumber").Value & ", Invalid Description Detected." & vbCrLf
				End Try
            End If

            ' Features are added only when some non-blank text was gathered. The specification and
            ' box-contents fields below are always added, even when empty.
            If sFeatures.Trim.Length > 0 Then
                Dim scfFeatures As New com.netsuite.webservices.StringCustomFieldRef
                scfFeatures.scriptId = "custitem_item_features"
                scfFeatures.value = sFeatures
                AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, scfFeatures)
            End If

            ' Each table section after a description cell becomes a "label|value" line. For
            ' example, Colour</td><td class=…_td_spec">Red gives Colour|Red.
            If InStr(sDescriptionHtml, "landera_pd_tb_spec_det") Then
				Try
					sDescriptionBuilder = sDescriptionHtml.Split(New String() {"""landera_pd_tb_spec_det"">"}, StringSplitOptions.None)

                    ' This loop has no inner Try, so one malformed row ends it. Lines already
                    ' gathered are kept, and a failure line is logged.
                    For Each sSection As String In sDescriptionBuilder(1).Split(New String() {"""landera_pd_tb_spec_det_td_desc"">"}, StringSplitOptions.None)
                        If InStr(sSection, "landera_pd_tb_spec_det_td_spec") Then
                            Dim sSpec As String() = sSection.Split(New String() {"</td>"}, StringSplitOptions.None)
                            sSpecification &= Trim(sSpec(0) & "|" & sSpec(1).Split(New String() {"class=""landera_pd_tb_spec_det_td_spec"">"}, StringSplitOptions.None)(1)) & vbCrLf
                        End If
                    Next
                Catch ex As Exception
                    sFailure &= rstRecordset.Fields("ItemNumber").Value & ", Invalid Specification Detected." & vbCrLf
                End Try
            End If

            Dim scfSpec As New com.netsuite.webservices.StringCustomFieldRef
            scfSpec.scriptId = "custitem_item_specifications"
            scfSpec.value = sSpecification
            AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, scfSpec)

			If InStr(sDescriptionHtml, "landera_pd_tb_content") Then
				Try
					sDescriptionBuilder = sDescriptionHtml.Split(New String() {"""landera_pd_tb_content"">"}, StringSplitOptions.None)

					' Box-content rows use the same label|value scheme as the specification rows.
					' Here each row has its own Try, so a malformed row is skipped and the loop
					' goes on.
					For Each sSection As String In sDescriptionBuilder(1).Split(New String() {"<td class=""landera_pd_tb_content_det_td_desc"">"}, StringSplitOptions.None)
                        Try

                            If InStr(sSection, "landera_pd_tb_content_det_td_spec") Then
								Dim sBox As String() = sSection.Split(New String() {"</td>"}, StringSplitOptions.None)
								sBoxContents &= Trim(sBox(0) & "|" & sBox(1).Split(New String() {"class=""landera_pd_tb_content_det_td_spec"">"}, StringSplitOptions.None)(1)) & vbCrLf
							End If

                        Catch ex As Exception

                        End Try

                    Next
				Catch ex As Exception
					sFailure &= rstRecordset.Fields("ItemNumber").Value & ", Invalid Box Contents Detected." & vbCrLf
				End Try
			End If
			Dim scfBoxContents As New com.netsuite.webservices.StringCustomFieldRef
			scfBoxContents.scriptId = "custitem_item_package_contents"
			scfBoxContents.value = sBoxContents
			AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, scfBoxContents)

			' Pricing is built only for sold items.
			If bIsSold Then
				Dim p As New com.netsuite.webservices.Pricing
				Dim p3 As New com.netsuite.webservices.Price
				' A single price at quantity 0 carries BaseSellingPrice, and the same Price object
				' is shared by every level.
				p3.quantity = 0
				p3.quantitySpecified = True
				p3.value = rstRecordset.Fields("BaseSellingPrice").Value
				p3.valueSpecified = True

				Dim prices(-1) As com.netsuite.webservices.Pricing
				' Levels 1 to 9 except 5 give 8 Pricing entries, all in currency 1. replaceAll
				' False sends only these levels.
				For i = 1 To 9
					If i <> 5 Then
						AddToArray(prices, New com.netsuite.webservices.Pricing)
						prices(prices.GetUpperBound(0)).priceLevel = New com.netsuite.webservices.RecordRef
						prices(prices.GetUpperBound(0)).priceLevel.internalId = i
						prices(prices.GetUpperBound(0)).priceList = New com.netsuite.webservices.Price() {p3}
						prices(prices.GetUpperBound(0)).currency = New com.netsuite.webservices.RecordRef
						prices(prices.GetUpperBound(0)).currency.internalId = 1
					End If
                Next
				.pricingMatrix = New com.netsuite.webservices.PricingMatrix
				.pricingMatrix.pricing = prices
				.pricingMatrix.replaceAll = False
            End If

			' Replenishment method, bin use and one bin entry apply only to inventoried items.
			' binNumber(0) is the entry that AddToArray has just appended to the new list.
			If bIsInventoried Then
				.supplyReplenishmentMethod = New com.netsuite.webservices.RecordRef
				.supplyReplenishmentMethod.internalId = "TIME_PHASED"
				.useBins = True
				.useBinsSpecified = True
				.binNumberList = New com.netsuite.webservices.InventoryItemBinNumberList
				AddToArray(.binNumberList.binNumber, New com.netsuite.webservices.InventoryItemBinNumber)
				.binNumberList.binNumber(0).binNumber = New com.netsuite.webservices.RecordRef
				.binNumberList.binNumber(0).binNumber.internalId = 4
            End If

            .isOnline = True
            .isOnlineSpecified = True
            .offerSupport = True
            .offerSupportSpecified = True
            ' The GROUP_CONCAT category ids are split on commas with empty entries dropped. Each
            ' id becomes a ListOrRecordRef by external id through Val.
            Dim cats As String() = ds.Rows(0).Item("website_categories").ToString.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim mlcCategories As New com.netsuite.webservices.MultiSelectCustomFieldRef
            mlcCategories.scriptId = "custitem_website_category"
            Dim lstcat As com.netsuite.webservices.ListOrRecordRef() = Nothing
            For Each cat As String In cats
                AddToArray(lstcat, New com.netsuite.webservices.ListOrRecordRef)
                lstcat(lstcat.GetUpperBound(0)).externalId = Val(cat)
            Next

            mlcCategories.value = lstcat

            ' With no categories, lstcat stays Nothing and the multi-select field is left out.
            If Not IsNothing(lstcat) Then
                AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, mlcCategories)
            End If

            ' The shop custom-field values read near the start are added last, in custom id order.
            AddCustomFields(nsItem.customFieldList, dtCustomFields)

            ' The file search runs on the same NetSuite connection that RunAdd uses at the end.
            Dim fTable As New NetsuiteFile
            fTable._NetSuiteConnection = NetsuiteDB._NetsuiteConnection

            Dim bFileCriteria As New com.netsuite.webservices.FileSearchBasic
            bFileCriteria.name = New com.netsuite.webservices.SearchStringField
            ' The trailing dot keeps item ABC1 from matching ABC12.jpg, while still matching
            ' ABC1.jpg or ABC1.png.
            bFileCriteria.name.searchValue = nsItem.itemId & "."
            ' Files named the itemId and any extension. Where several files fall in one folder,
            ' the last one wins.
            bFileCriteria.name.operator = com.netsuite.webservices.SearchStringFieldOperator.startsWith
            bFileCriteria.name.operatorSpecified = True

            Dim nsFiles As List(Of com.netsuite.webservices.File) = fTable.getItems(bFileCriteria, New ProgressBar, True)
            If Not IsNothing(nsFiles) Then
                For Each nsFile As com.netsuite.webservices.File In nsFiles
                    ' The folder name decides whether a file becomes the display image or the
                    ' thumbnail. Files in any other folder are ignored.
                    Select Case nsFile.folder.name
                        Case "Images : Products"
                            .storeDisplayImage = New com.netsuite.webservices.RecordRef
                            .storeDisplayImage.type = com.netsuite.webservices.RecordType.file
                            .storeDisplayImage.typeSpecified = True
                            .storeDisplayImage.internalId = nsFile.internalId
                        Case "Images : Products : Thumbnails"
                            .storeDisplayThumbnail = New com.netsuite.webservices.RecordRef
                            .storeDisplayThumbnail.type = com.netsuite.webservices.RecordType.file
                            .storeDisplayThumbnail.typeSpecified = True
                            .storeDisplayThumbnail.internalId = nsFile.internalId

                    End Select
                Next

            End If

            ' A PDF link is looked up only when product_url ends in .pdf, in any letter case.
            If clCommon.Right(CStr(ds.Rows(0).Item("product_url")), 4).ToLower = ".pdf" Then
				' After clCommon.ExtractName, the last "/" segment is used as the search text,
				' this time matched with contains.
				sDescriptionBuilder = clCommon.ExtractName(ds.Rows(0).Item("product_url")).Split("/")

				bFileCriteria.name = New com.netsuite.webservices.SearchStringField
                bFileCriteria.name.searchValue = sDescriptionBuilder(sDescriptionBuilder.GetUpperBound(0))
                bFileCriteria.name.operator = com.netsuite.webservices.SearchStringFieldOperator.contains
                bFileCriteria.name.operatorSpecified = True

				Dim lsFiles As List(Of com.netsuite.webservices.File) = fTable.getItems(bFileCriteria, New ProgressBar, True)
				If Not IsNothing(lsFiles) Then
					Dim scfFile As New com.netsuite.webservices.SelectCustomFieldRef
					Dim coFile As New com.netsuite.webservices.ListOrRecordRef

					' The first file found fills the select custom field 756.
					coFile.internalId = lsFiles(0).internalId
                    scfFile.value = coFile
                    scfFile.internalId = 756
					AddToArray(Of com.netsuite.webservices.CustomFieldRef)(nsItem.customFieldList, scfFile)

                End If
            End If
            End With
			' The assembled record is submitted in one call, and its WriteResponse goes straight
			' back to the caller.
			Return NetsuiteDB._NetsuiteConnection.RunAdd(nsItem)
		Catch ex As Exception
			' Any exception thrown earlier and not caught by an inner handler ends here, including
			' errors from RunAdd. The caller sees Nothing and this message.
			sFailure &= "Error adding item " & rstRecordset.Fields("ItemNumber").Value.ToString & ", " & ex.Message & vbCrLf
			Return Nothing
		End Try


	End Function
#End Region

End Module
