' Pushes a generic item record to a Magento store through the V1 API wrappers. SaveRecord maps a
' GEItem onto an MGProductObject, creates or updates the product, optionally replaces its images,
' then hands off to SaveTieredPricing. That method sorts the item's price list into base, special,
' customer-group and quantity-tier entries; CreateGroupPrice and CreateTierPrice keep only entries
' cheaper than the base price. The existing group and tier prices on the product are cleared
' before the new set is written. Every remote call uses the shared MGConnection URL and session
' ID, and the public methods report failure as False plus an entry in the caller's clsErrorLogging
' instead of throwing.
Imports System.Collections.Generic
Imports RalleBex
Imports System.Reflection
Imports UnifiedShoppingCarts.Magento.V1
Imports MediaGalleryEntry = UnifiedShoppingCarts.Magento.V2.MediaGalleryEntry
Imports Newtonsoft.Json
Imports RestSharp
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports UnifiedShoppingCarts.Classes
Imports RalleBex.Tables.GenericEntites
Imports UnifiedShoppingCarts.Classes.clsWVDB

Namespace Magento.V1

''' <summary>
''' Product-level sync logic; the connection state (MGConnection) and SetupImages are reached
''' through the mg_object base.
''' </summary>
Public Class mg_product
    Inherits mg_object

    ''' <summary>
    ''' Returns True only when the product save, the image step (if run) and the pricing step all
    ''' succeed; each later step overwrites bResult, and pricing is skipped once it is False.
    ''' </summary>
    Public Function SaveRecord(grItem As GEItem, oParams As GEItemParams, ByRef _LogErrors As clsErrorLogging) As Boolean
        Try
            Dim bResult As Boolean = True
            Dim bUpdateNames As Boolean = True
            ' Names are refreshed on existing products unless the caller explicitly sets
            ' UpdateNamesOnExisting to False, whereas images default to off.
            If Not IsNothing(oParams.UpdateNamesOnExisting) Then
                bUpdateNames = oParams.UpdateNamesOnExisting
            End If

            Dim bDoImages As Boolean = False
            If Not IsNothing(oParams.TransferImages) Then
                bDoImages = oParams.TransferImages
            End If


            Dim clMGProduct As New MGProductObject
            Dim clMG As New mg_product
            Dim trans As New clsGenericCart


            ' A Nothing parent_sku also compares equal to "" in VB, so both count as a standalone
            ' product. Items with a parent SKU keep a default product object, which is still sent
            ' below.
            If grItem.parent_sku = "" Then
                With clMGProduct
                    If Not IsNothing(grItem.parent_sku) Then
                    End If
                    .sku = grItem.sku

                    ' Categories are rebuilt for new records always and for existing ones only
                    ' when asked. The external IDs are joined with commas and split again, e.g.
                    ' "3","7" gives {"3","7"}; an empty list yields a single empty string.
                    If (oParams.UpdateCategoriesOnExisting = True) Or (oParams.NewRecord = True) Then
                        If Not IsNothing(grItem.webCategoryIDs) = True Then
                            Dim strProductCategories As String = ""
                            For Each grCategory As GEDepartment In grItem.webCategoryIDs
                                If strProductCategories = "" Then
                                    strProductCategories = grCategory.externalIdField
                                Else
                                    strProductCategories = strProductCategories & "," & grCategory.externalIdField
                                End If
                            Next
                            .category_ids = strProductCategories.Split(",")
                        End If
                    End If

                    ' Cost is average cost when stock is on hand, e.g. value 150 over quantity 10
                    ' gives 15. Otherwise the standard cost is used if non-zero, and failing that
                    ' the last purchase price.
                    If Val(grItem.quantityOnHandField) > 0 Then
                        .cost = Val(grItem.valueOnHandField) / Val(grItem.quantityOnHandField)
                    ElseIf Val(grItem.exclusiveStandardCostField) <> 0 Then
                        If Not IsNothing(grItem.exclusiveStandardCostField) Then
                            .cost = grItem.exclusiveStandardCostField
                        End If
                    ElseIf Not IsNothing(grItem.lastPurchasePriceField) Then
                        .cost = grItem.lastPurchasePriceField
                    End If

                    ' Per-item websites win; otherwise the comma-separated WebsiteIDs from the
                    ' parameters apply to every item.
                    If Not IsNothing(grItem.websites) Then
                        .websites = grItem.websites
                    Else
                        .websites = oParams.WebsiteIDs.Split(",")
                    End If


                    ' New products get the full field set. The short description falls back to the
                    ' name, and a blank long description falls back to the short one.
                    If oParams.NewRecord = True Then
                        .name = grItem.displayNameField

                        If Not IsNothing(grItem.salesDescriptionField) = True Then
                            .short_description = grItem.salesDescriptionField
                        Else
                            .short_description = .name
                        End If

                        .description = grItem.webDescriptionField

                        ' Forced to "" so the Trim check below cannot fail on Nothing.
                        If IsNothing(.description) Then
                            .description = ""
                        End If

                        .visibility = "4"


                        If .description.Trim.Length = 0 Then
                            .description = .short_description
                        End If
                        .status = 1
                        .groupscatalog_hide_group = "-2"
                        .tax_class_id = 2
                    Else
                        If bUpdateNames = True Then
                            .name = grItem.displayNameField

                        End If

                        If oParams.UpdateDescriptionOnExisting = True Then
                            .short_description = grItem.salesDescriptionField
                        End If

                        If oParams.UpdateDescriptionOnExisting = True Then
                            .description = grItem.webDescriptionField
                        End If
                        ' The Try absorbs the exception Trim raises when the incoming description
                        ' is Nothing, leaving the fields as assigned.
                        If oParams.UpdateDescriptionOnExisting = True Then
                            Try


                                If .description.Trim.Length = 0 Then
                                    .description = .short_description
                                End If

                            Catch ex As Exception

                            End Try
                        End If

                        ' The flag only ever enables a product (status 1); it never disables one.
                        If oParams.UpdateDisabled = True Then
                            .status = 1
                        End If


                    End If
                    ' Weight goes out as text with a unit suffix, e.g. 2.5 becomes "2.5 tons".
                    If grItem.weightField.HasValue Then
                        .weight = grItem.weightField & " tons"
                    Else
                        .weight = "0 tons"
                    End If

                    ' The base price comes from the entry matching DefaultPriceLevelName (trimmed,
                    ' case-insensitive) with minQty of 1 or less; if several match, the last one
                    ' wins.
                    For Each clPrice In grItem.pricing
                        If clPrice.minQty <= 1 And clPrice.PriceName.ToUpper.Trim = oParams.DefaultPriceLevelName.ToUpper.Trim Then
                            .price = clPrice.exPrice
                            ' Writes back into the item's own price entry, so SaveTieredPricing
                            ' later sees group 0, which the Create methods map to "all".
                            If IsNothing(clPrice.customer_group) Then
                                clPrice.customer_group = 0 'Retail
                            End If

                        End If

                    Next

                End With

            End If




            If oParams.NewRecord = True Then
                Try
                    ' Create succeeds when the returned product ID is positive. A failure whose
                    ' message contains "unique" after its first character is treated as an
                    ' existing SKU and retried as an update; any other failure is rethrown and
                    ' caught by the outer handler.
                    bResult = MGProductObject.Create(MGConnection.ApiURL, MGConnection.SessionID, {"simple", oParams.AttributeSetID, clMGProduct.sku, clMGProduct, "", "sku"}) > 0
                Catch ex As Exception
                    If ex.Message.ToString.IndexOf("unique") > 0 Then
                        bResult = MGProductObject.Update(MGConnection.ApiURL, MGConnection.SessionID, {clMGProduct.sku & " ", clMGProduct})
                    Else
                        Throw New Exception("Unable to add record", ex)
                    End If
                End Try

            Else

                ' Existing products are updated by SKU, passed with a trailing space as in the
                ' fallback above.
                bResult = MGProductObject.Update(MGConnection.ApiURL, MGConnection.SessionID, {clMGProduct.sku & " ", clMGProduct, "", "sku"})

            End If

            Try


                ' Both operands are plain Booleans, so the non-short-circuit And is harmless here.
                If Not IsNothing(grItem.mainImage) And bDoImages = True Then
                    If SetupImages(grItem, oParams) = True Then
                        Dim oMGImageSaveResult As MediaGalleryEntry() = Nothing
                        ' The media gallery call fills oMGImageSaveResult; index 0 supplies the
                        ' main image's MIME type and index 1 the thumbnail's, so the order of the
                        ' two images passed matters.
                        clMG.AddMediaGalleryEntry(New Object() {grItem.mainImage, grItem.thumbImage}, clCommon.MakeSKUSafe(grItem.sku), oMGImageSaveResult)
                        Dim oMGImages() As ProductImage = ProductImage.List(MGConnection.ApiURL, MGConnection.SessionID, {grItem.sku, "", "sku"})
                        Dim oMGImage As ProductImage
                        ' Clears every current image before uploading. Individual removal failures
                        ' are ignored so one stale file cannot stop the upload.
                        For Each oMGImage In oMGImages
                            Try
                                ProductImage.Remove(MGConnection.ApiURL, MGConnection.SessionID, {grItem.sku, oMGImage.file, "", "sku"})
                            Catch ex As Exception

                            End Try
                        Next
                        ' ImageData is a structure, so this one local is filled for the thumbnail,
                        ' sent, then overwritten for the main image. The label set here carries
                        ' over to the main image.
                        Dim oMGImage1 As New ImageData
                        oMGImage1.name = "tmb_" & clCommon.MakeSKUSafe(grItem.sku)
                        oMGImage1.file.name = "tmb_" & clCommon.MakeSKUSafe(grItem.sku)
                        oMGImage1.file.content = grItem.thumbImage.encoded_image
                        oMGImage1.file.mime = oMGImageSaveResult(1).content.type
                        oMGImage1.types = {"thumbnail", "small_image"}
                        oMGImage1.label = grItem.displayNameField
                        ProductImage.Create(MGConnection.ApiURL, MGConnection.SessionID, {grItem.sku, oMGImage1, "", "sku"})

                        oMGImage1.name = clCommon.MakeSKUSafe(grItem.sku)
                        oMGImage1.file.name = clCommon.MakeSKUSafe(grItem.sku)
                        oMGImage1.file.content = grItem.mainImage.encoded_image
                        oMGImage1.file.mime = oMGImageSaveResult(0).content.type
                        oMGImage1.types = {"image"}
                        Try
                            ' Removes any leftover image under the main file name first; a failure
                            ' (e.g. nothing to remove) is ignored.
                            ProductImage.Remove(MGConnection.ApiURL, MGConnection.SessionID, {clMGProduct.sku, oMGImage1.file.name, "", "sku"})
                        Catch ex As Exception

                        End Try

                        ' The image step counts as successful when Create returns a non-empty
                        ' string, and this replaces the earlier save result.
                        bResult = ProductImage.Create(MGConnection.ApiURL, MGConnection.SessionID, {grItem.sku, oMGImage1, "", "sku"}).Trim.Length > 0

                    Else
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to configure images for " & grItem.sku, "")
                        bResult = False
                    End If
                End If
                ' Pricing runs only after a successful product and image save, and its result
                ' becomes the method's result.
                If bResult = True Then
                    bResult = SaveTieredPricing(grItem, oParams, _LogErrors)
                End If
                Return bResult
            Catch ex As Exception
                ' Covers failures from the image and pricing steps; failures while building or
                ' saving the product itself reach the outer handler.
                _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to add item (can't add image to product)", "Sku: " & grItem.sku)
                Return False
            End Try

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error ", "Sku: " & grItem.sku)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only the group-price result affects the return value. Tier-price failures are logged by
    ''' AddTierPrices but still leave this True.
    ''' </summary>
    Public Function SaveTieredPricing(grItem As GEItem, oParams As GEItemParams, ByRef _LogErrors As clsErrorLogging) As Boolean
        Dim bResult As Boolean = True
        Try
            Dim sngSpecial As Double = 0
            Dim clGI As GEItemPrice = Nothing
            Dim clNewGroupPrices As New List(Of group_price)
            Dim clNewTiers As New List(Of tier_price_item)

            ' Entries are classified in list order, and group and tier entries are compared
            ' against the base price seen so far. A base price listed later leaves clGI as
            ' Nothing, so the comparison inside the Create methods fails there and they return
            ' Nothing.
            For Each clPrice In grItem.pricing
                Dim bTest As Boolean = True

                ' The checks run in priority order: base, special, then by quantity. Nullable
                ' flags that are Nothing never equal True and fall through.
                If clPrice.isBasePrice = bTest Then
                    'Retail Pricing
                    clGI = clPrice
                ElseIf clPrice.isSpecialPrice = bTest Then
                    'Special Pricing
                    sngSpecial = clPrice.exPrice.Value
                ElseIf clPrice.minQty <= 1 And oParams.GroupPricing = True Then
                    'GroupPricing
                    Dim clNewGroupPrice As group_price = CreateGroupPrice(clPrice, clGI, oParams)
                    ' Entries rejected by CreateGroupPrice or CreateTierPrice are dropped here.
                    If Not IsNothing(clNewGroupPrice.cust_group) Then
                        clNewGroupPrices.Add(clNewGroupPrice)
                    End If

                ElseIf clPrice.minQty > 1 Or oParams.GroupPricing = False Then
                    'Tier Pricing
                    Dim clNewTierPrice As tier_price_item = CreateTierPrice(clPrice, clGI, oParams)
                    If Not IsNothing(clNewTierPrice.customer_group_id) Then
                        clNewTiers.Add(clNewTierPrice)
                    End If

                End If
            Next

            ' The old group prices are cleared and the special price set before the new group set
            ' is written. Tier prices are always cleared and rewritten, even when the new list is
            ' empty.
            If oParams.GroupPricing = True Then
                RemoveGroupPrices(grItem, sngSpecial)
                bResult = AddGroupPrices(grItem, clNewGroupPrices, _LogErrors)
            End If

            RemoveTierPrices(grItem)
            AddTierPrices(grItem, clNewTiers, _LogErrors)
            Return bResult

        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error, adding/updating pricing tier", "Sku: " & grItem.sku)
            bResult = False
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Returns a price only when the entry has a customer group, a positive exclusive price, and a
    ''' chosen price below the default's. For example, default ex 10 and group ex 8 returns 8, while
    ''' 12 returns Nothing. Any exception, including a Nothing default, also yields Nothing.
    ''' </summary>
    Protected Function CreateGroupPrice(clPrice As GEItemPrice, oDefaultPrice As GEItemPrice, oParams As GEItemParams) As group_price
        Try
            If IsNothing(clPrice.customer_group) Then
                Return Nothing
            Else

                'Doing Special Pricing
                Dim gp As group_price = Nothing
                gp = New group_price

                ' Group 0 or negative means every customer group.
                If clPrice.customer_group <= 0 Then
                    gp.cust_group = "all"
                Else
                    gp.cust_group = clPrice.customer_group.Value
                End If
                gp.website_id = "all"

                ' IncTax chooses which price is stored and compared, but the positivity check
                ' always uses the exclusive price.
                If oParams.IncTax = True Then
                    gp.price = clPrice.incPrice
                    Dim bPriceLower As Boolean? = clPrice.incPrice < oDefaultPrice.incPrice
                    Dim bHasPrice As Boolean? = clPrice.exPrice > 0
                    ' The comparisons are nullable, so a missing price on either side gives
                    ' Nothing and the entry is rejected.
                    If bPriceLower AndAlso bHasPrice Then
                        Return gp

                    End If
                Else

                    gp.price = clPrice.exPrice
                    Dim bPriceLower As Boolean? = clPrice.exPrice < oDefaultPrice.exPrice
                    Dim bHasPrice As Boolean? = clPrice.exPrice > 0
                    If bPriceLower AndAlso bHasPrice Then
                        Return gp

                    End If
                End If


            End If
        Catch ex As Exception

        End Try


        Return Nothing

    End Function

    ''' <summary>
    ''' Builds a quantity break at minQty using the same group mapping and lower-than-default rule
    ''' as CreateGroupPrice. For example, minQty 5 at ex 9 against a default of 10 gives a tier of 5
    ''' at 9. The positivity check here uses the chosen price.
    ''' </summary>
    Protected Function CreateTierPrice(clPrice As GEItemPrice, oDefaultPrice As GEItemPrice, oParams As GEItemParams) As tier_price_item
        Try
            If IsNothing(clPrice.customer_group) Then
                Return Nothing
            Else

                'Doing Special Pricing
                Dim clTPI As New tier_price_item
                If clPrice.customer_group <= 0 Then
                    clTPI.customer_group_id = "all"
                Else
                    clTPI.customer_group_id = clPrice.customer_group.Value
                End If
                clTPI.website = "all"
                ' Throws when minQty is Nothing; the exception is swallowed and the entry dropped.
                clTPI.qty = clPrice.minQty.Value
                If oParams.IncTax = True Then
                    clTPI.price = clPrice.incPrice
                    Dim sngPrice As Double = clTPI.price
                    Dim bPriceLower As Boolean? = sngPrice < oDefaultPrice.incPrice
                    Dim bHasPrice As Boolean? = clTPI.price > 0
                    If bPriceLower AndAlso bHasPrice Then
                        Return clTPI
                    End If
                Else
                    clTPI.price = clPrice.exPrice
                    Dim sngPrice As Double = clTPI.price
                    Dim bPriceLower As Boolean? = sngPrice < oDefaultPrice.exPrice
                    Dim bHasPrice As Boolean? = clTPI.price > 0
                    If bPriceLower AndAlso bHasPrice Then
                        Return clTPI
                    End If
                End If


            End If
        Catch ex As Exception

        End Try


        Return Nothing


    End Function

    ''' <summary>
    ''' Wraps the array under a group_price member to form the payload of the product update in
    ''' AddGroupPrices.
    ''' </summary>
    Public Class GroupPriceUpdate
        Public group_price As group_price()

    End Class

    Public Structure FileData
        Public name As String
        Public content As String
        Public mime As String
    End Structure

    ''' <summary>
    ''' Upload payload for one image: the file holds the encoded content and MIME type, and types
    ''' lists the image roles it fills.
    ''' </summary>
    Public Structure ImageData
        Public name As String
        Public file As FileData
        Public types As String()
        Public label As String
    End Structure

    ''' <summary>
    ''' An empty list or a Nothing SKU returns True without any remote call. Otherwise the update's
    ''' own Boolean is returned, and exceptions are logged as warnings and give False.
    ''' </summary>
    Protected Function AddGroupPrices(grItem As GEItem, NewGroupPricing As List(Of group_price), ByRef _LogErrors As clsErrorLogging) As Boolean
        Try
            Dim bRes As Boolean = True
            If NewGroupPricing.Count > 0 Then
                Try

                    If Not IsNothing(grItem.sku) Then
                        Dim clGPU As New GroupPriceUpdate
                        clGPU.group_price = NewGroupPricing.ToArray
                        If Not MGProductObject.Update(MGConnection.ApiURL, MGConnection.SessionID, {grItem.sku, clGPU, "", "sku"}) Then
                            Return False
                        Else
                            Return True
                        End If
                    End If

                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warn, "Errors adding new group prices", "Sku: " & grItem.sku)
                    bRes = False
                End Try

            End If
            Return bRes
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sends an empty group_price array together with the special price. A special price of 0 or
    ''' less is sent as "" to blank it. Remote failures are ignored, so callers always get True
    ''' unless building the payload throws.
    ''' </summary>
    Protected Function RemoveGroupPrices(grItem As GEItem, dblSpecial As Double) As Boolean
        Try
            Dim oGroupDelete As New group_price_delete
            oGroupDelete.group_price = {}
            If dblSpecial > 0 Then
                oGroupDelete.special_price = dblSpecial
            Else
                oGroupDelete.special_price = ""
            End If

            Try

                If Not IsNothing(grItem.sku) Then
                    Dim bResult As Boolean = MGProductObject.Update(MGConnection.ApiURL, MGConnection.SessionID, {grItem.sku, oGroupDelete, "", "sku"})
                End If


            Catch ex As Exception
            End Try

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Sends the whole tier list in one call. Failures whose message mentions "underlying
    ''' connection" are retried, up to three attempts in all (iTry reaches 3 on the third failure).
    ''' Any other failure, or a third connection failure, is logged and gives False.
    ''' </summary>
    Protected Function AddTierPrices(grItem As GEItem, NewTierPricing As List(Of tier_price_item), ByRef _logErrors As clsErrorLogging) As Boolean
        Try
            Dim iTry As Integer = 0

            Dim bResult As Boolean = True
            If NewTierPricing.Count > 0 Then
                iTry = 0
                While True
                    Try

                        If Not IsNothing(grItem.sku) Then
                            ProductAttributeTierPrice.Update(MGConnection.ApiURL, MGConnection.SessionID, {grItem.sku, NewTierPricing.ToArray, "sku"})
                        Else
                            Exit While
                        End If
                        Exit While
                    Catch ex As Exception
                        iTry = iTry + 1
                        If iTry < 3 And InStr(ex.Message.ToString, "underlying connection") > 0 Then
                            ' Jumps to the end of the loop body, so the While starts the next
                            ' attempt instead of reaching Exit While.
                            GoTo TryUsageAgain
                        End If
                        _logErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error, adding/updating pricing tier ", "Sku:" & grItem.sku)
                        bResult = False
                    End Try
                    ' Ends the loop after a non-retryable failure has been logged.
                    Exit While
TryUsageAgain:
                End While
            End If
            Return bResult

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Writes a single placeholder tier (group 0, all websites, empty price and qty) ahead of
    ''' AddTierPrices. It uses the same three-attempt retry on connection errors and returns True
    ''' even when every attempt fails.
    ''' </summary>
    Protected Function RemoveTierPrices(grItem As GEItem) As Boolean
        Try
            Dim item As New tier_price_item
            item.customer_group_id = 0
            item.price = ""
            item.qty = ""
            item.website = "all"
            Dim iTry As Integer = 0
            While True
                Try


                    If Not IsNothing(grItem.sku) Then

                        ProductAttributeTierPrice.Update(MGConnection.ApiURL, MGConnection.SessionID, {grItem.sku, New Object() {item}, "sku"})

                    End If
                    Exit While
                Catch ex As Exception
                    iTry = iTry + 1
                    If iTry < 3 And InStr(ex.Message.ToString, "underlying connection") > 0 Then
                        ' Lets the Windows Forms message loop run between attempts so the UI stays
                        ' responsive during retries.
                        Application.DoEvents()
                        GoTo TryUsedAgain
                    End If
                    ' Other errors end the loop silently; no log is written here.
                    Exit While
                End Try


TryUsedAgain:
            End While
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

End Class

End Namespace
