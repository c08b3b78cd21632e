' Synchronises products between GEItem records and a WooCommerce store through WooCommerceNET v3
' REST calls. getItems pages through the store and turns each product into a GEItem, and
' "version_<SKU>" attributes become extra child items. SaveRecord builds a product from a GEItem
' and adds or updates it. When quantity breaks are variations, it then calls SaveVariations to
' write one "Carton Size" variation per break; items with a parent_sku go to SaveVariation, which
' edits the parent's matching variations and then records the item's version on the parent through
' saveSubVersion. Each WooCommerce request here is awaited by polling Wait(100) with
' Application.DoEvents, and each method rebuilds the shared wc from _WooCommerceService, so that
' service must be assigned before any call.
Imports System.Reflection
Imports PrisaVel


Imports RalleBex
Imports RalleBex.Tables.GenericEntites

Imports WooCommerceNET
Imports WooCommerceNET.WooCommerce.v3
Imports WooCommerceNET.Base



Namespace WooCommerce
    Public Class Product
        Inherits WooCommerceNET.WooCommerce.v3.Product

        ''' <summary>
        ''' Shared by all methods but reassigned at the start of each one, so no state carries over
        ''' between calls through it.
        ''' </summary>
        Protected wc As WooCommerceNET.WooCommerce.v3.WCObject
        ''' <summary>
        ''' Besides building wc, its Url supplies the scheme and host for uploaded image addresses,
        ''' and it is handed to clProductCatgory for category lookups.
        ''' </summary>
        Public _WooCommerceService As RestAPI


        Public ProductEntry As WooCommerceNET.WooCommerce.v3.Product
        ''' <summary>
        ''' Read only in SaveRecord when TransferImages is set and a main image exists; it must then
        ''' be assigned, because IsConnected is read without a null check.
        ''' </summary>
        Public FTPConnection As clsFTP
        ''' <summary>
        ''' Created on first need in SaveRecord and kept for later calls; its service is reassigned
        ''' on each use.
        ''' </summary>
        Public clProductCatgory As ProductCategory

        ''' <summary>
        ''' Returns a product id only when exactly one product matches; no match, several matches
        ''' (e.g. two products sharing a SKU) or any logged exception all give 0.
        ''' </summary>
        Public Function getInternalID(sExternalID As String, sSKU As String, ByRef _LogErrors As clsErrorLogging) As Integer
            Try
                wc = New WooCommerceNET.WooCommerce.v3.WCObject(_WooCommerceService)
                Dim taskGet As Task(Of List(Of WooCommerceNET.WooCommerce.v3.Product))
                Dim oParams As New Dictionary(Of String, String)
                ' The external ID wins when given; VB string comparison also treats Nothing as "",
                ' so a Nothing external ID falls back to the SKU search.
                If sExternalID = "" Then
                    oParams.Add("sku", sSKU)
                Else
                    oParams.Add("external_id", sExternalID)
                End If

                Dim nResults As List(Of WooCommerceNET.WooCommerce.v3.Product)
                taskGet = wc.Product.GetAll(parameters:=oParams)
                ' Wait(100) returns after at most 100 ms whether or not the task is done, and
                ' DoEvents keeps the UI message loop running meanwhile; Result then rethrows any
                ' task fault into the Catch below.
                Do Until taskGet.IsCompleted
                    taskGet.Wait(100)
                    Application.DoEvents()
                Loop
                nResults = taskGet.Result

                If nResults.Count = 1 Then
                    Return nResults(0).id
                Else
                    Return 0
                End If


            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name,
                    RalleBex.ErrorSeverity.Unhandled, "Unhandled Error")
                Return 0
            End Try

        End Function
        ''' <summary>
        ''' Collects every product page by page; on any exception the error is logged and Nothing is
        ''' returned, not the items gathered so far.
        ''' </summary>
        Public Function getItems(ByRef _LogErrors As clsErrorLogging) As System.Collections.Generic.List(Of RalleBex.Tables.GenericEntites.GEItem)
            Try
                Dim nList As New List(Of GEItem)

                Dim iPage As Integer = 1
                Dim iPageSize As Integer = 100
                Dim bContinue As Boolean = True
                Dim oParams As New Dictionary(Of String, String)


                oParams.Add("per_page", iPageSize)

                Do Until bContinue = False
                    ' The page number changes each round and Dictionary.Add throws on an existing
                    ' key, so the old entry is removed first.
                    If oParams.ContainsKey("page") Then
                        oParams.Remove("page")
                    End If
                    oParams.Add("page", iPage)

                    wc = New WooCommerceNET.WooCommerce.v3.WCObject(_WooCommerceService)
                    Dim taskGet As Task(Of List(Of WooCommerceNET.WooCommerce.v3.Product))
                    taskGet = wc.Product.GetAll(parameters:=oParams)
                    Do Until taskGet.IsCompleted
                        taskGet.Wait(100)
                        Application.DoEvents()
                    Loop
                    Dim oProducts = taskGet.Result
                    For Each p In oProducts
                        Dim nItem As New GEItem
                        With nItem
                            .internalIdField = p.id.Value
                            .sku = p.sku
                            .displayNameField = p.name
                            .webDescriptionField = p.description
                        End With

                        With nItem

                            ' Val reads only the leading numeric part of the text, so "12.5cm"
                            ' becomes 12.5 and empty text becomes 0.
                            If Not IsNothing(p.dimensions) Then
                                .lengthField = Val(CType(p.dimensions, WooCommerceNET.WooCommerce.v2.ProductDimension).length)
                                .heightField = Val(CType(p.dimensions, WooCommerceNET.WooCommerce.v2.ProductDimension).height)
                                .widthField = Val(CType(p.dimensions, WooCommerceNET.WooCommerce.v2.ProductDimension).width)
                            End If
                            .weightField = Val(p.weight)

                            .manufacturer_url = p.external_url
                            If Not IsNothing(p.stock_quantity) Then .quantityAvailableField = p.stock_quantity

                            ' Only each category's WooCommerce id and name are carried over, as
                            ' GEDepartment entries handed with webCategoryIDs to
                            ' clCommon.AddToArray.
                            If Not IsNothing(p.categories) Then
                                For Each cat In p.categories
                                    Dim nCat As New GEDepartment
                                    With nCat
                                        .internalIdField = cat.id.Value
                                        .displayNameField = cat.name
                                    End With
                                    clCommon.AddToArray(.webCategoryIDs, nCat)

                                Next
                            End If
                            ' Only values that parse as dates are copied; otherwise the date
                            ' fields keep their defaults.
                            If IsDate(p.date_modified) Then
                                .lastModifiedDateField = p.date_modified
                            End If
                            If IsDate(p.date_created) Then
                                .createdDateField = p.date_created
                            End If

                        End With

                        ' Dispatch is on the text before the first underscore, so both "version"
                        ' and "version_<SKU>" reach the version case.
                        For Each att In p.attributes
                            Select Case att.name.Split("_")(0)
                                Case "external_id"
                                    nItem.externalIdField = att.options(0)
                                Case "version"
                                    Dim clVariant As New ProductVariants
                                    clVariant.LoadListValues(att.options)
                                    ' A plain "version" attribute sets the product's own version,
                                    ' while "version_<SKU>" adds a separate child item whose SKU
                                    ' is the second segment (e.g. "version_AB_C" gives "AB") and
                                    ' whose parent_sku is this product's SKU.
                                    If att.name = "version" Then
                                        nItem.version = clVariant.version
                                    ElseIf att.name.Contains("_") Then
                                        nList.Add(New GEItem With {
                                                  .sku = att.name.Split("_")(1),
                                                  .version = clVariant.version,
                                                  .quantityOnHandField = clVariant.qty,
                                                  .quantityAvailableField = clVariant.qty,
                                                  .internalIdField = clVariant.variation_id,
                                                  .parent_sku = nItem.sku
                                                })
                                    End If
                            End Select

                        Next

                        For Each meta In p.meta_data
                            Dim sMetaKey As String = meta.key


                        Next

                        If p.type = "variable" Then
                            nList.Add(nItem)
                        Else
                            nList.Add(nItem)
                        End If


                        Application.DoEvents()
                    Next
                    ' A short page ends the loop; with exactly 100 products the second request
                    ' returns an empty page and stops it.
                    If taskGet.Result.Count < iPageSize Then
                        bContinue = False
                    Else
                        iPage = iPage + 1
                    End If
                Loop


                Return nList


            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name,
                    RalleBex.ErrorSeverity.Unhandled, "Unhandled Error")
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Returns True only when the add or update comes back with an id above 0. Items with a
        ''' non-blank parent_sku are handled by SaveVariation instead, and anything it throws is
        ''' caught here, logged with the SKU and turned into False.
        ''' </summary>
        Public Function SaveRecord(grItem As GEItem, bNewRecord As Boolean, oParams As RalleBex.GEItemParams,
                                   ByRef _LogErrors As clsErrorLogging) As Boolean
            Try
                If Not IsNothing(grItem.parent_sku) AndAlso grItem.parent_sku.Trim.Length > 0 Then
                    Return SaveVariation(grItem, oParams)
                End If


                wc = New WooCommerceNET.WooCommerce.v3.WCObject(_WooCommerceService)


                ' Categories are updated on existing records unless UpdateCategoriesOnExisting
                ' says otherwise, and that flag is what bUpdateImages holds and what gates the
                ' category block below. Names and descriptions go only to new records unless their
                ' flags are set.
                Dim bUpdateImages As Boolean = True
                Dim bUpdateNames As Boolean = False
                Dim bUpdateDescription As Boolean = False
                If Not IsNothing(oParams.UpdateCategoriesOnExisting) Then bUpdateImages = oParams.UpdateCategoriesOnExisting.Value
                If Not IsNothing(oParams.UpdateNamesOnExisting) Then bUpdateNames = oParams.UpdateNamesOnExisting.Value
                If Not IsNothing(oParams.UpdateDescriptionOnExisting) Then bUpdateDescription = oParams.UpdateDescriptionOnExisting.Value
                ' Both dictionaries are keyed by minimum quantity, with 0 treated as 1, and the
                ' first pricing row for a quantity wins. The SKU suffix is padded to three digits,
                ' so SKU "ABC" with minQty 12 gives "ABC_012".
                Dim dicQtySkus As New Dictionary(Of Integer, String)
                Dim dicQtyPrices As New Dictionary(Of Integer, Double)

                If Not IsNothing(grItem.pricing) Then
                    For Each pr In grItem.pricing
                        If pr.minQty = 0 Then pr.minQty = 1

                        If Not dicQtySkus.ContainsKey(pr.minQty) Then
                            dicQtySkus.Add(pr.minQty, grItem.sku & "_" & Right("000" & pr.minQty, 3))
                        End If
                        If Not dicQtyPrices.ContainsKey(pr.minQty) Then
                            dicQtyPrices.Add(pr.minQty, pr.exPrice)
                        End If
                    Next
                End If

                ' Only the SKU is always sent; other fields are set when the flags or source
                ' values allow.
                Dim pItem As New WooCommerceNET.WooCommerce.v3.Product With {
                    .sku = grItem.sku
                }
                If bNewRecord Or bUpdateNames Then pItem.name = grItem.displayNameField
                If bNewRecord Or bUpdateDescription Then
                    ' The web description is preferred, then the sales description; if both are
                    ' Nothing, the description is left unset.
                    If Not IsNothing(grItem.webDescriptionField) Then
                        pItem.description = grItem.webDescriptionField
                    ElseIf Not IsNothing(grItem.salesDescriptionField) Then
                        pItem.description = grItem.salesDescriptionField
                    End If
                End If
                pItem.external_url = grItem.manufacturer_url
                If Not IsNothing(grItem.weightField) Then

                    pItem.weight = CType(grItem.weightField, Decimal?)
                End If
                pItem.dimensions = New WooCommerceNET.WooCommerce.v3.ProductDimension
                If Not IsNothing(grItem.lengthField) Then pItem.dimensions.length = grItem.lengthField
                If Not IsNothing(grItem.heightField) Then pItem.dimensions.height = grItem.heightField
                If Not IsNothing(grItem.widthField) Then pItem.dimensions.width = grItem.widthField

                ' The product type is set only when creating, so an existing product keeps its
                ' type. It becomes "variable" only with the flag on and at least two breaks, e.g.
                ' minQty 1 and 12.
                If bNewRecord Then
                    If oParams.qty_breaks_are_variations And dicQtySkus.Count > 1 Then
                        pItem.type = "variable"
                    Else
                        pItem.type = "simple"

                    End If
                End If
                pItem.manage_stock = True

                ' qty_stock_on_hand must hold a value, because .Value on an empty nullable throws,
                ' and the save is then logged and returns False.
                pItem.stock_quantity = grItem.getStockLevel(oParams.qty_stock_on_hand.Value)

                ' The external_id and version attributes are rebuilt on every save; getItems reads
                ' the version back through the "version" case.
                pItem.attributes = New List(Of ProductAttributeLine)
                Dim pAtt As New ProductAttributeLine
                pAtt.name = "external_id"
                pAtt.options = New List(Of String)
                pAtt.options.Add(grItem.internalIdField)

                pItem.attributes.Add(pAtt)


                Dim pAttVers As New ProductAttributeLine
                pAttVers.name = "version"
                pAttVers.options = New List(Of String)
                pAttVers.options.Add(grItem.version)

                pItem.attributes.Add(pAttVers)


                ' The option list holds the quantity keys as text, e.g. "1" and "12", and
                ' SaveVariations uses the same keys as each variation's "Carton Size" option.
                If oParams.qty_breaks_are_variations And dicQtySkus.Count > 1 Then
                    Dim skus As New List(Of String)
                    For Each qk In dicQtySkus : skus.Add(qk.Key) : Next
                    pItem.attributes.Add(New ProductAttributeLine With {
                                         .name = "Carton Size",
                                         .visible = True,
                                         .variation = True,
                                         .options = skus
                                         })

                End If

                ' Base prices become the regular price and special prices the sale price; if
                ' several rows match, the last one processed wins.
                If Not IsNothing(grItem.pricing) Then
                    For Each pric In grItem.pricing
                        If pric.isBasePrice Then
                            pItem.regular_price = pric.exPrice
                        ElseIf pric.isSpecialPrice Then
                            pItem.sale_price = pric.exPrice
                        End If
                    Next
                End If

                ' A positive externalIdField is used directly as the category id; a Nothing or
                ' non-positive one is resolved from internalIdField through
                ' ProductCategory.getInternalID.
                If bUpdateImages Or bNewRecord Then
                    If Not IsNothing(grItem.webCategoryIDs) Then
                        pItem.categories = New List(Of ProductCategoryLine)
                        If IsNothing(clProductCatgory) Then clProductCatgory = New ProductCategory
                        clProductCatgory._WooCommerceService = _WooCommerceService

                        For Each c In grItem.webCategoryIDs
                            Dim CatItem As New ProductCategoryLine
                            If IsNothing(c.externalIdField) Then
                                CatItem.id = clProductCatgory.getInternalID(c.internalIdField, _LogErrors)
                            ElseIf CType(c.externalIdField, Double) > 0 Then
                                CatItem.id = c.externalIdField
                            Else
                                CatItem.id = clProductCatgory.getInternalID(c.internalIdField, _LogErrors)
                            End If
                            CatItem.name = c.displayNameField
                            pItem.categories.Add(CatItem)
                        Next
                    End If
                End If

                ' The image is uploaded as "temp.<ext>" under RemotePath, with the extension
                ' lower-cased from the last dot, e.g. "C:\img\Photo.JPG" with RemotePath
                ' "/www/up/" gives "/www/up/temp.jpg". If the FTP connection is closed, the image
                ' is skipped but the product is still saved.
                If oParams.TransferImages And Not IsNothing(grItem.mainImage) Then
                    If FTPConnection.IsConnected Then

                        Dim sRemotePath As String = "/"
                        If Not IsNothing(oParams.RemotePath) Then
                            sRemotePath = oParams.RemotePath
                        End If

                        Dim sSourceFile As String = sRemotePath & "temp." & grItem.mainImage.path.Split(".")(grItem.mainImage.path.Split(".").GetUpperBound(0)).ToLower

                        If modFTPUpload.UploadFile(grItem.mainImage.path, sSourceFile, FTPConnection, _LogErrors) Then


                            Dim oImage As New WooCommerceNET.WooCommerce.v3.ProductImage() With {
                            .position = 0
                            }

                            Dim sBasePath As String = "/"
                            If Not IsNothing(oParams.RemoteBasePath) Then
                                sBasePath = oParams.RemoteBasePath
                            End If
                            If Left(sSourceFile, Len(sBasePath)) = sBasePath Then sSourceFile = Right(sSourceFile, Len(sSourceFile) - Len(sBasePath))
                            If Left(sSourceFile, 1) = "/" Then sSourceFile = Right(sSourceFile, Len(sSourceFile) - 1)

                            Dim uriAdd As New Uri(_WooCommerceService.Url)

                            oImage.src = uriAdd.Scheme & "://" & uriAdd.Host & "/" & sSourceFile

                            oImage.name = pItem.sku
                            pItem.images = New List(Of WooCommerceNET.WooCommerce.v3.ProductImage)
                            pItem.images.Add(oImage)

                        Else
                            ' A failed upload aborts the whole save before any product request is
                            ' sent.
                            Return False
                        End If


                    End If


                End If


                Dim taskUpsert As Task(Of WooCommerceNET.WooCommerce.v3.Product)

                ' Updates address the product by grItem.externalIdField, which must therefore hold
                ' the WooCommerce product id.
                If bNewRecord Then
                    taskUpsert = wc.Product.Add(pItem)
                Else
                    taskUpsert = wc.Product.Update(grItem.externalIdField, pItem)
                End If

                Do Until taskUpsert.IsCompleted
                    taskUpsert.Wait(100)
                    Application.DoEvents()
                Loop

                Dim nResults As WooCommerceNET.WooCommerce.v3.Product
                nResults = taskUpsert.Result


                If nResults.id > 0 Then
                    ' Variations are written only after the upsert, because they need the saved
                    ' product's id and stock.
                    If oParams.qty_breaks_are_variations Then
                        SaveVariations(grItem, taskUpsert.Result, dicQtySkus, dicQtyPrices, oParams)
                    End If

                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name,
                    RalleBex.ErrorSeverity.Unhandled, "Unhandled Error", grItem.sku)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Loads up to 100 existing variations and indexes them by SKU, keeping the first of any
        ''' duplicates. For each quantity break it then updates the variation with the matching SKU
        ''' or adds a new one. It returns False if any request faulted or if an exception occurred;
        ''' nothing is logged here.
        ''' </summary>
        Protected Function SaveVariations(grItem As GEItem, outProduct As WooCommerceNET.WooCommerce.v3.Product,
                                   dicQtySkus As Dictionary(Of Integer, String), dicQtyPrices As Dictionary(Of Integer, Double),
                                     oItemParams As GEItemParams) As Boolean
            Try
                Dim bOK As Boolean = True
                wc = New WooCommerceNET.WooCommerce.v3.WCObject(_WooCommerceService)
                Dim taskGetVariations As Task(Of List(Of WooCommerceNET.WooCommerce.v3.Variation))
                Dim oEasyVariations As Dictionary(Of String, WooCommerceNET.WooCommerce.v3.Variation)
                taskGetVariations = wc.Product.Variations.GetAll(outProduct.id,
                       parameters:=New Dictionary(Of String, String) From {{"per_page", "100"}})

                Do Until taskGetVariations.IsCompleted
                    taskGetVariations.Wait(100)
                    Application.DoEvents()
                Loop
                oEasyVariations = New Dictionary(Of String, WooCommerceNET.WooCommerce.v3.Variation)
                For Each ex In taskGetVariations.Result
                    If Not oEasyVariations.ContainsKey(ex.sku) Then oEasyVariations.Add(ex.sku, ex)
                Next

                For Each dicQty In dicQtySkus
                    Dim nVar As New WooCommerceNET.WooCommerce.v3.Variation
                    nVar.sku = outProduct.sku & "_" & Right("000" & dicQty.Key, 3)
                    nVar.manage_stock = True
                    ' The variation price is the unit price times the carton quantity, e.g. 2.50
                    ' at quantity 12 gives 30.
                    nVar.regular_price = dicQtyPrices(dicQty.Key) * Val(dicQty.Key)

                    nVar.attributes = New List(Of VariationAttribute) From {
                        New VariationAttribute With {
                            .name = "Carton Size",
                            .option = dicQty.Key
                            }
                        }

                    ' Carton stock is the parent's stock divided by the carton quantity and
                    ' rounded down, e.g. 100 units with cartons of 12 gives 8.
                    nVar.stock_quantity = Int32.Parse(Int(outProduct.stock_quantity / dicQty.Key))

                    Dim taskAddEditVariation As Task(Of WooCommerceNET.WooCommerce.v3.Variation)

                    ' Matching is by the rebuilt SKU, so a variation with a different suffix is
                    ' added rather than updated.
                    If oEasyVariations.ContainsKey(nVar.sku) Then
                        taskAddEditVariation = wc.Product.Variations.Update(oEasyVariations(nVar.sku).id, nVar, outProduct.id)
                    Else
                        taskAddEditVariation = wc.Product.Variations.Add(nVar, outProduct.id)
                    End If

                    Do Until taskAddEditVariation.IsCompleted
                        taskGetVariations.Wait(100)
                        Application.DoEvents()
                    Loop
                    If taskAddEditVariation.IsFaulted Then bOK = False


                Next
                Return bOK
            Catch ex As Exception
                Return False
            End Try


        End Function
        ''' <summary>
        ''' Finds the parent by parent_sku, takes the first match, then edits each of its variations
        ''' (up to 100) whose SKU starts with this item's SKU and an underscore. It throws if the
        ''' parent or a matching variation is missing, and every exception is rethrown wrapped as
        ''' "Can't save Variation".
        ''' </summary>
        Public Function SaveVariation(grItem As GEItem, oItemParams As GEItemParams) As Boolean
            Try


                Dim bOK As Boolean = True
                Dim bgotVariant As Boolean = False
                wc = New WooCommerceNET.WooCommerce.v3.WCObject(_WooCommerceService)

                Dim sPath As String = "?filter[sku]='" & grItem.parent_sku & "'"
                Dim oParams As New Dictionary(Of String, String)
                oParams.Add("sku", grItem.parent_sku)
                Dim taskGetProd As Task(Of List(Of WooCommerceNET.WooCommerce.v3.Product))
                taskGetProd = wc.Product.GetAll(parameters:=oParams)

                Do Until taskGetProd.IsCompleted
                    taskGetProd.Wait(100)
                    Application.DoEvents()
                Loop
                If taskGetProd.Result.Count = 0 Then
                    Throw New Exception("Unable to find parent item " & grItem.parent_sku)
                End If
                Dim outProduct As WooCommerceNET.WooCommerce.v3.Product = taskGetProd.Result(0)
                If IsNothing(outProduct) Then Throw New Exception("Unable to find parent item " & grItem.parent_sku)

                Dim taskGetVariations As Task(Of List(Of WooCommerceNET.WooCommerce.v3.Variation))

                Dim oEasyVariations As Dictionary(Of String, WooCommerceNET.WooCommerce.v3.Variation)
                taskGetVariations = wc.Product.Variations.GetAll(outProduct.id,
                       parameters:=New Dictionary(Of String, String) From {{"per_page", "100"}})

                Do Until taskGetVariations.IsCompleted
                    taskGetVariations.Wait(100)
                    Application.DoEvents()
                Loop
                oEasyVariations = New Dictionary(Of String, WooCommerceNET.WooCommerce.v3.Variation)
                For Each ex In taskGetVariations.Result
                    ' Matches by prefix: any variation whose SKU starts with this item's SKU
                    ' followed by an underscore. The quantity comes from the text after the first
                    ' underscore, so "ABC_012" gives 12, and non-numeric text there throws.
                    If Left(ex.sku, Len(grItem.sku) + 1) = grItem.sku & "_" And ex.sku.Contains("_") Then
                        bgotVariant = True
                        Dim nQty As Integer = ex.sku.Split("_")(1)
                        ' Only negative quantities are reset to 1; a suffix of 0 is kept.
                        If nQty < 0 Then nQty = 1
                        'Easy the variant and put in the price
                        If Not IsNothing(grItem.pricing) Then
                            For Each pr In grItem.pricing
                                ' Only pricing rows whose minQty equals the suffix quantity apply,
                                ' each multiplied by it, e.g. 2.50 at quantity 12 gives 30. A
                                ' "PLA" price level also sets the regular price.
                                If pr.minQty = 0 Then pr.minQty = 1
                                If pr.minQty = nQty Then
                                    If pr.isBasePrice Then
                                        ex.regular_price = pr.exPrice * nQty
                                    ElseIf pr.isSpecialPrice Then
                                        ex.sale_price = pr.exPrice * nQty
                                    ElseIf pr.PriceLevel = "PLA" Then
                                        ex.regular_price = pr.exPrice * nQty
                                    End If
                                End If
                            Next
                        End If

                        ex.manage_stock = True

                        ' Stock is the item's stock divided by the carton quantity and rounded
                        ' down, e.g. 100 and 12 give 8; any result above 0 marks the variation in
                        ' stock.
                        ex.stock_quantity = Int(Val(grItem.getStockLevel(oItemParams.qty_stock_on_hand.Value)) / nQty)
                        If ex.stock_quantity > 0 Then
                            ex.stock_status = "instock"
                        Else
                            ex.stock_status = "outofstock"

                        End If
                        oEasyVariations.Add(ex.sku, ex)


                        Dim taskEditVariation As Task(Of WooCommerceNET.WooCommerce.v3.Variation)

                        taskEditVariation = wc.Product.Variations.Update(ex.id, ex, outProduct.id)


                        Do Until taskEditVariation.IsCompleted
                            taskGetVariations.Wait(100)
                            Application.DoEvents()
                        Loop
                        ' The parent's version attribute is updated only after the variation
                        ' update succeeds, and a failure there also makes the result False.
                        If taskEditVariation.IsFaulted Then
                            bOK = False
                        Else
                            'Need to update the pivot
                            If Not saveSubVersion(outProduct, grItem, taskEditVariation.Result, oItemParams) Then bOK = False

                        End If
                    Else
                        If Not oEasyVariations.ContainsKey(ex.sku) Then oEasyVariations.Add(ex.sku, ex)
                    End If

                Next
                If bgotVariant Then
                    Return bOK
                Else
                    Throw New Exception("Can't match variation, " & grItem.sku)

                End If

            Catch ex As Exception
                Throw New Exception("Can't save Variation", ex)
            End Try
        End Function


        ''' <summary>
        ''' Rewrites the parent's attribute list and saves the whole parent back. The attribute
        ''' named "version_" plus the trimmed, upper-cased SKU has its options replaced with
        ''' nVariant.toList; if no such attribute exists, one is added holding only the version. It
        ''' returns False on a faulted update or any exception, including a parent with no
        ''' attributes list.
        ''' </summary>
        Protected Function saveSubVersion(clParentProduct As WooCommerceNET.WooCommerce.v3.Product, SubProduct As GEItem, clVariation As Variation, oItemParams As GEItemParams) As Boolean
            Try
                wc = New WooCommerceNET.WooCommerce.v3.WCObject(_WooCommerceService)
                Dim lstAtt As New List(Of ProductAttributeLine)
                'get the current product array
                Dim bNewRecord As Boolean = False
                Dim bFound As Boolean = False


                Dim nVariant As New ProductVariants With {
                        .sku = SubProduct.sku,
                        .qty = Int(Val(SubProduct.getStockLevel(oItemParams.qty_stock_on_hand.Value))),
                        .variation_id = clVariation.id,
                        .version = SubProduct.version
                    }
                'Need to add to the array
                For Each v In clParentProduct.attributes
                    ' The name match is case-sensitive against the upper-cased SKU, so SKU " abc "
                    ' looks for "version_ABC".
                    If v.name <> "version_" & SubProduct.sku.ToUpper.Trim Then
                        lstAtt.Add(v)
                    Else
                        v.options = nVariant.toList
                        lstAtt.Add(v)
                        bFound = True

                    End If
                Next
                'add it in if we didn't have one

                If bFound = False Then
                    lstAtt.Add(New ProductAttributeLine With {
                               .name = "version_" & SubProduct.sku.ToUpper.Trim,
                               .options = New List(Of String) From {SubProduct.version}
                                })

                End If

                clParentProduct.attributes = lstAtt
                Dim taskEditParent As Task(Of WooCommerceNET.WooCommerce.v3.Product)
                ' The parent object as fetched by SaveVariation is sent back with only its
                ' attributes changed.
                taskEditParent = wc.Product.Update(clParentProduct.id, clParentProduct)


                Do Until taskEditParent.IsCompleted
                    taskEditParent.Wait(100)
                    Application.DoEvents()
                Loop
                If taskEditParent.IsFaulted Then Return False
                Return True
            Catch ex As Exception
                Return False
            End Try

        End Function

    End Class
End Namespace
