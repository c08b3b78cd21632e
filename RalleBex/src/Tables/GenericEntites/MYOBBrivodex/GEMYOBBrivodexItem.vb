' Fills the generic inventory item from two sources: an AccountRight SDK Item object and an ADODB
' recordset row. The constructor sets up the field-to-column map, and LoadRecordset adds
' departments, weight, dimensions, picture path and yes/no flags from custom columns on top of the
' base load. LoadMYOBItem copies the SDK properties and sums on-hand stock held at locations that
' cannot be sold. The set of unsellable locations is built on the first call and reused by later
' calls on the same instance. The custom field numbers and sMYOFile are read during loading, so
' they must be set beforehand.
Imports RalleBex.Tables.GenericEntites
Imports RestSharp.Serializers
Imports RalleBex.Tables
Namespace Tables.GenericEntites.MYOBBrivodex
    Public Class GEMYOBBrivodexItem : Inherits GEItem

        ''' <summary>
        ''' Guids of locations whose CanBeSold is False. It stays Nothing until the first
        ''' LoadMYOBItem call builds it, so a different location list passed to later calls is
        ''' ignored.
        ''' </summary>
        Protected _unsellableLocationQuantities As List(Of Guid)

        Public dTaxRate As Double = 0
        Public sSpecialLevel As String = ""
        ''' <summary>
        ''' Custom list number. When above zero, LoadRecordset reads column "CustomList" &amp; n
        ''' &amp; "ID", so 2 reads "CustomList2ID".
        ''' </summary>
        Public iCategoryIDList As Integer = 0
        ''' <summary>
        ''' Custom field number whose text holds comma-separated external department ids. Zero
        ''' disables it.
        ''' </summary>
        Public iCategoryIDField As Integer = 0

        ''' <summary>
        ''' Custom field number holding the weight as text. Zero disables it.
        ''' </summary>
        Public iWeightField As Integer = 0
        ''' <summary>
        ''' Custom field number holding space-separated "key:value" tokens with keys L, D, H and W.
        ''' Zero disables it.
        ''' </summary>
        Public iDimensionField As Integer = 0
        ''' <summary>
        ''' Its directory, followed by "Graphics\", is prefixed to the recordset's Picture file
        ''' name.
        ''' </summary>
        Public sMYOFile As String   '-- For locating images

        Public Sub New()

            ' Keys are entity field names and values are source column names.
            nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection
            nvcRecordsetMapString.Add("sku", "ItemNumber")
            nvcRecordsetMapString.Add("internalIDField", "ItemID")
            nvcRecordsetMapString.Add("quantityToReorderField", "DefaultReorderQuantity")
            nvcRecordsetMapString.Add("lastPurchasePriceField", "TaxExclusiveLastPurchasePrice")
            nvcRecordsetMapString.Add("salesDescriptionField", "ItemDescription")
            nvcRecordsetMapString.Add("displayNameField", "ItemName")
            nvcRecordsetMapString.Add("quantityCommittedField", "SellOnOrder")
            nvcRecordsetMapString.Add("quantityOnOrderField", "PurchaseOnOrder")
            ' ItemDescription feeds both the sales and web descriptions.
            nvcRecordsetMapString.Add("webDescriptionField", "ItemDescription")

            ' The ChangeControl column supplies the row version.
            nvcRecordsetMapString.Add("version", "ChangeControl")

            nvcRecordsetMapString.Add("quantityOnHandField", "QuantityOnHand")
            nvcRecordsetMapString.Add("quantityAvailableField", "QuantityAvailable")

        End Sub

        ''' <summary>
        ''' Returns False on any exception, such as a LocationID that Guid.Parse rejects or a
        ''' Nothing list. The list then keeps whatever was added before the failure and is never
        ''' rebuilt, because it is no longer Nothing.
        ''' </summary>
        Protected Function LoadUnsellableLocationQuantities(clLocationList As System.Collections.Generic.List(Of Tables.CYMELIA.Location)) As Boolean
            Try
                _unsellableLocationQuantities = New List(Of Guid)
                For Each l As CYMELIA.Location In clLocationList
                    If l.CanBeSold = False Then
                        _unsellableLocationQuantities.Add(Guid.Parse(l.LocationID))
                    End If
                Next
                Return True
            Catch ex As Exception

            End Try
            Return False
        End Function

        Public Overridable Overloads Function LoadMYOBItem(ByVal clItem As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item,
                                                           clLocationList As System.Collections.Generic.List(Of Tables.CYMELIA.Location),
                                                           oParams As GEItemParams) As Boolean
            Try

                ' The return value is ignored. If clLocationList is Nothing, the list ends up
                ' empty, so the unsellable sum below is skipped.
                If IsNothing(_unsellableLocationQuantities) Then LoadUnsellableLocationQuantities(clLocationList)

                ' Each property is copied only when present, so missing values leave the earlier
                ' field contents in place.
                If Not IsNothing(clItem.IsActive) Then
                    Me.isActiveField = clItem.IsActive
                End If
                If Not IsNothing(clItem.Created) Then Me.createdDateField = clItem.Created
                If Not IsNothing(clItem.LastModified) Then Me.lastModifiedDateField = clItem.LastModified

                If Not IsNothing(clItem.IsBought) Then Me.is_bought = clItem.IsBought
                If Not IsNothing(clItem.IsSold) Then Me.is_sold = clItem.IsSold
                If Not IsNothing(clItem.IsInventoried) Then Me.is_inventoried = clItem.IsInventoried

                If Not IsNothing(clItem.Number) Then Me.sku = clItem.Number
                If Not IsNothing(clItem.UID) Then Me.internalIdField = clItem.UID.ToString
                If Not IsNothing(clItem.RowVersion) Then Me.version = clItem.RowVersion

                If Not IsNothing(clItem.QuantityAvailable) Then Me.quantityAvailableField = clItem.QuantityAvailable
                If Not IsNothing(clItem.QuantityOnHand) Then Me.quantityOnHandField = clItem.QuantityOnHand
                If Not IsNothing(clItem.QuantityOnOrder) Then Me.quantityOnOrderField = clItem.QuantityOnOrder
                If Not IsNothing(clItem.QuantityCommitted) Then Me.quantityCommittedField = clItem.QuantityCommitted


                ' Reset to Nothing so each call gives a fresh sum. With unsellable locations A (3
                ' on hand) and B (4), the result is 7. If no location detail matches, it stays
                ' Nothing rather than 0.
                If _unsellableLocationQuantities.Count > 0 AndAlso Not IsNothing(clItem.LocationDetails) Then
                    quantityUnsellableField = Nothing
                    For Each clLoc As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.ItemLocationDetail In clItem.LocationDetails
                        If _unsellableLocationQuantities.Contains(clLoc.Location.UID) Then
                            If IsNothing(quantityUnsellableField) Then
                                quantityUnsellableField = clLoc.QuantityOnHand
                            Else
                                quantityUnsellableField += clLoc.QuantityOnHand
                            End If
                        End If
                    Next
                End If

                If Not IsNothing(clItem.Name) Then Me.displayNameField = clItem.Name
                If Not IsNothing(clItem.Description) Then Me.salesDescriptionField = clItem.Description

                If Not IsNothing(clItem.BuyingDetails) Then
                    If Not IsNothing(clItem.BuyingDetails.TaxCode) Then
                        Me.buy_tax_code = clItem.BuyingDetails.TaxCode.Code
                        Me.buy_tax_code_id = clItem.BuyingDetails.TaxCode.UID.ToString
                    End If

                    If Not IsNothing(clItem.BuyingDetails.LastPurchasePrice) Then
                        ' The same price feeds both the exclusive and inclusive last cost fields.
                        Me.lastPurchasePriceField = clItem.BuyingDetails.LastPurchasePrice
                        Me.inclusiveLastCostField = clItem.BuyingDetails.LastPurchasePrice
                    End If
                End If
                If Not IsNothing(clItem.SellingDetails) AndAlso
                   Not IsNothing(clItem.SellingDetails.TaxCode) Then
                    Me.sell_tax_code = clItem.SellingDetails.TaxCode.Code
                    Me.sell_tax_code_id = clItem.SellingDetails.TaxCode.UID.ToString
                End If

                If Not IsNothing(clItem.PhotoURI) Then
                    Me.mainImage = New GEItemImage
                    Me.mainImage.url = clItem.PhotoURI.AbsoluteUri
                    ' The uid comes from the second-to-last path segment with its slash removed.
                    ' If that segment is not a Guid, Guid.Parse throws and the whole method
                    ' returns False with the fields already set left in place.
                    Me.mainImage.uid = Guid.Parse(clItem.PhotoURI.Segments(clItem.PhotoURI.Segments.Count - 2).Replace("/", ""))

                End If

                ' An inner Try stops a malformed dimension string from failing the whole load. A
                ' token without ":" throws on sPieces(1), which ends parsing there but keeps the
                ' values set from earlier tokens.
                Try
                    If iDimensionField > 0 Then
                        ' CallByName reads the property late-bound by name, so 3 reads
                        ' CustomField3, then reads its value.
                        Dim sDimensions As String = CallByName(clItem, "CustomField" & iDimensionField, CallType.Get).value
                        If sDimensions.Trim.Length > 0 Then
                            ' "L:10 D:5 H:2 W:1.5" sets length 10, width 5, height 2 and weight
                            ' 1.5. Unknown keys are ignored, and D maps to width.
                            Dim sValues() As String = sDimensions.Trim.Split(" ")

                            For Each sValue As String In sValues
                                Dim sPieces() As String = sValue.Split(":")
                                Select Case sPieces(0)
                                    Case "L"
                                        Me.lengthField = sPieces(1)
                                    Case "D"
                                        Me.widthField = sPieces(1)
                                    Case "H"
                                        Me.heightField = sPieces(1)
                                    Case "W"
                                        Me.weightField = sPieces(1)
                                End Select
                            Next
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' This runs after the dimension parse, so a separate weight field overrides any W:
                ' token. Val takes the leading number, so "2.5kg" gives 2.5.
                If iWeightField > 0 AndAlso
                    Not IsNothing(CallByName(clItem, "CustomField" & iWeightField, CallType.Get)) Then
                    Dim sWeight As String = CallByName(clItem, "CustomField" & iWeightField, CallType.Get).value
                    If sWeight.Trim.Length > 0 Then Me.weightField = Val(sWeight.Trim)
                End If

                ' The parent SKU's custom field number comes from the caller's parameters rather
                ' than from this instance.
                If Not IsNothing(oParams.ParentSkuField) AndAlso oParams.ParentSkuField > 0 AndAlso
                    Not IsNothing(CallByName(clItem, "CustomField" & oParams.ParentSkuField, CallType.Get)) Then
                    Me.parent_sku = CallByName(clItem, "CustomField" & oParams.ParentSkuField, CallType.Get).value
                End If

                ' Any exception outside the inner Try skips this and returns False with the item
                ' partly filled.
                Return True
            Catch ex As Exception

            End Try
            Return False
        End Function

        Public Overrides Function LoadRecordset(rstRecordset As ADODB.Recordset) As Boolean
            Try
                ' The base load runs first, and its result is what this method returns. The custom
                ' column steps below still run even if the base load returned False.
                Dim blnReturn As Boolean = MyBase.LoadRecordset(rstRecordset)

                ' A list ID above zero means an entry is selected. It becomes a department keyed
                ' by internal id.
                If iCategoryIDList > 0 AndAlso
                    rstRecordset.Fields("CustomList" & iCategoryIDList & "ID").Value > 0 Then

                    Dim oDept As New GEDepartment
                    oDept.internalIdField = rstRecordset.Fields("CustomList" & iCategoryIDList & "ID").Value
                    ModTransfer.clCommon.AddToArray(Of Tables.GenericEntites.GEDepartment)(webCategoryIDs, oDept)
                End If
                If iCategoryIDField > 0 AndAlso rstRecordset.Fields("CustomField" & iCategoryIDField).Value.ToString.Trim.Length > 0 Then
                    ' "12,abc,7" gives Val results 12, 0 and 7. The 0 is skipped, so departments
                    ' 12 and 7 are added by external id.
                    Dim sDepts() As String = rstRecordset.Fields("CustomField" & iCategoryIDField).Value.ToString.Trim.Split(",")
                    For Each sDept As String In sDepts
                        Dim oDept As New GEDepartment
                        oDept.externalIdField = Val(sDept)
                        If oDept.externalIdField > 0 Then
                            ModTransfer.clCommon.AddToArray(Of Tables.GenericEntites.GEDepartment)(webCategoryIDs, oDept)
                        End If
                    Next
                End If

                ' Unlike LoadMYOBItem, the weight is read before the dimensions here, so a W:
                ' token in the dimension field wins.
                If Me.iWeightField > 0 AndAlso rstRecordset.Fields("CustomField" & iWeightField).Value.ToString.Trim.Length > 0 Then _
                    Me.weightField = Val(rstRecordset.Fields("CustomField" & iWeightField).Value.ToString.Trim)

                Try
                    If iDimensionField > 0 AndAlso rstRecordset.Fields("CustomField" & iDimensionField).Value.ToString.Trim.Length > 0 Then
                        Dim sDimensions() As String = rstRecordset.Fields("CustomField" & iDimensionField).Value.ToString.Trim.Split(" ")

                        For Each sValue As String In sDimensions
                            Dim sPieces() As String = sValue.Split(":")
                            Select Case sPieces(0)
                                Case "L"
                                    Me.lengthField = sPieces(1)
                                Case "D"
                                    Me.widthField = sPieces(1)
                                Case "H"
                                    Me.heightField = sPieces(1)
                                Case "W"
                                    Me.weightField = sPieces(1)
                            End Select
                        Next
                    End If
                Catch ex As Exception
                End Try

                '-- Image
                Try
                    ' Any exception here, such as mainImage being Nothing, is swallowed, and the
                    ' item keeps no picture path.
                    If rstRecordset.Fields("Picture").Value.ToString.Trim.Length > 0 Then
                        Me.mainImage.path = ModTransfer.clCommon.ExtractPath(sMYOFile) & "Graphics\" & rstRecordset.Fields("Picture").Value.ToString.Trim
                    End If
                Catch ex As Exception

                End Try


                ' Any value other than "N" (trimmed, any case), including an empty one, counts as
                ' True.
                If rstRecordset.Fields("ItemIsSold").Value.ToString.ToUpper.Trim <> "N" Then Me._is_sold = True Else Me._is_sold = False
                If rstRecordset.Fields("ItemIsBought").Value.ToString.ToUpper.Trim <> "N" Then Me.is_bought = True Else Me.is_bought = False
                If rstRecordset.Fields("ItemIsInventoried").Value.ToString.ToUpper.Trim <> "N" Then Me.is_inventoried = True Else Me.is_inventoried = False


                ' Returns the base load result even when every custom step succeeded.
                Return blnReturn
            Catch ex As Exception

            End Try
            Return False
        End Function
    End Class
    ''' <summary>
    ''' Department entity whose constructor maps the custom list text and ID columns onto the
    ''' display name and internal id.
    ''' </summary>
    Public Class GEMYOBBrivodexDepartment
        Inherits GEDepartment

        Public Sub New()
            nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection
            nvcRecordsetMapString.Add("displayNameField", "CustomListText")
            nvcRecordsetMapString.Add("internalIDField", "CustomListID")
        End Sub

    End Class
End Namespace
