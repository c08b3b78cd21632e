Option Strict Off

Imports UnifiedShoppingCarts.modUnifiedMagento
Namespace OsCommerce
Partial Public Class os_product
    Inherits RalleBex.Tables.MYSQL_Table
    ''' <summary>
    ''' Four columns keep their values as text in these private fields and are exposed as numeric
    ''' nullable properties below, converted on every get and set.
    ''' </summary>
    Private _products_type As String
    Private _products_ordered As String
    Private _products_quantity_order_min As String
    Private _products_quantity_order_units As String

	Public Property products_id As Integer?

    Public Property products_type As Integer?
        Get
            ' Converts the stored text back with CInt on each read.
            Return CInt(_products_type)
        End Get
        Set(value As Integer?)
            ' Reads value.Value, so assigning Nothing throws instead of clearing the field;
            ' assigning 3 stores the text "3".
            _products_type = CStr(value.Value)
        End Set
    End Property

    Public Property products_quantity As Double?
    Public Property products_model As String
    Public Property products_image As String
	Public Property products_price As Double?

	'Shows either a virtual or phyiscal item.
	Public Property products_virtual As String


	Public Property products_date_added As Date?
	Public Property products_last_modified As Date?
	Public Property products_date_available As Date?
	Public Property products_weight As Double?
	Public Property products_status As Integer?
	Public Property products_tax_class_id As Integer?

	Public Property manufacturers_id As Integer?

    ''' <summary>
    ''' Same text round trip as products_type but through CDbl, so setting 2.5 stores "2.5" and
    ''' reads back 2.5.
    ''' </summary>
    Public Property products_ordered As Double?
        Get
            Return CDbl(_products_ordered)
        End Get
        Set(value As Double?)
            _products_ordered = CStr(value.Value)
        End Set
    End Property

    Public Property products_quantity_order_min As Double?
        Get
            Return CDbl(_products_quantity_order_min)
        End Get
        Set(value As Double?)
            _products_quantity_order_min = CStr(value.Value)
        End Set
    End Property

    Public Property products_quantity_order_units As Double?
        Get
            Return CDbl(_products_quantity_order_units)
        End Get
        Set(value As Double?)
            _products_quantity_order_units = CStr(value.Value)
        End Set
    End Property

    Public Property products_priced_by_attribute As String
    Public Property product_is_free As String
    Public Property product_is_call As String
    Public Property products_quantity_mixed As String
    Public Property product_is_always_free_shipping As String
    Public Property products_qty_box_status As String
    Public Property products_quantity_order_max As Double?
    Public Property products_sort_order As Integer?
    Public Property products_discount_type As String
    Public Property products_discount_type_from As String
    Public Property products_price_sorter As Double?
    Public Property master_categories_id As Integer?
    Public Property products_mixed_discount_quantity As String
    Public Property metatags_title_status As String
    Public Property metatags_products_name_status As String
    Public Property metatags_model_status As String
    Public Property metatags_price_status As String
    Public Property metatags_title_tagline_status As String

    Public Property version As String


    'This is the purpose code when making the records
    Public Sub New(sTableHeader As String)
		MyBase.New(sTableHeader & "products", "products_id", sTableHeader & "products")
		' products_model is set as the name field; GetRecordID below also matches on
		' products_model, which holds the SKU.
		_NAME_FIELD = "products_model"
		OPENCART_TABLE_HEADER = sTableHeader
	End Sub

	''' <summary>
	''' Returns the key of the first row whose products_model equals the given SKU, or 0 when the
	''' query yields no table or no rows; the SKU is escaped with clCommon.MYSQLText before going
	''' into the quoted literal, and any exception is rethrown unchanged.
	''' </summary>
	Function GetRecordID(sProductSku As String) As Integer
		Try
			Dim sSQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " FROM " & SafeName(_INPUT_TABLE) & " WHERE products_model = '" & clCommon.MYSQLText(sProductSku) & "' "
			Dim oContact As DataTable = GetDataTable(sSQL)
			If Not IsNothing(oContact) Then
				For Each dbRow As DataRow In oContact.Rows
					' Only the first matching row is used; with Option Strict Off the cell value
					' is converted to Integer on return.
					Return dbRow.Item(_INDEX_FIELD)
				Next
			End If

			Return 0
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Sets products_status to '0' on every row, with no WHERE clause, and returns the ExecuteSQL
	''' result.
	''' </summary>
	Function DeactivateProducts() As Boolean
		Dim sSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET products_status = '0';"
		Return ExecuteSQL(sSQL)
    End Function


    ''' <summary>
    ''' ProductIDs goes into the IN list verbatim and is compared with products_model, so the caller
    ''' must pass an already quoted, comma separated list of SKUs such as 'A1','B2'.
    ''' </summary>
    Sub ActivateProducts(ProductIDs As String)
        Dim sSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET products_status = '1' WHERE products_model IN (" & ProductIDs & ");"
        ExecuteSQL(sSQL)
    End Sub

	''' <summary>
	''' Reads records through GetDataRecords and turns each row into a GEOCItem, keeping only rows
	''' whose LoadDataRow returns True; any exception makes the result Nothing rather than an empty
	''' list.
	''' </summary>
	Function getItems(oParams As RalleBex.GEItemParams, ByRef _LogErrors As RalleBex.clsErrorLogging) As List(Of RalleBex.Tables.GenericEntites.GEItem)
		Try
			Dim response As New List(Of RalleBex.Tables.GenericEntites.GEItem)

			Dim dtCustomers As DataTable = GetDataRecords("", "", True)
			For Each drRow As DataRow In dtCustomers.Rows
				Dim itm As New GEOCItem
				If itm.LoadDataRow(drRow) Then
					response.Add(itm)
				End If
			Next

			Return response
		Catch ex As Exception
			Return Nothing
		End Try

	End Function

    ''' <summary>
    ''' Writes one generic item into the products tables: items with an empty parent_sku are created
    ''' or updated by SKU along with their description, category links and image, while items with a
    ''' parent only have the parent's existence checked. Returns False when any step fails, logging
    ''' each failure to _LogErrors.
    ''' </summary>
    Overloads Function SaveRecord(grItem As RalleBex.Tables.GenericEntites.GEItem, bNewRecord As Boolean, oParams As RalleBex.GEItemParams, ByRef _LogErrors As RalleBex.clsErrorLogging) As Boolean
        Try
            Dim blnSuccess As Boolean = True

			Dim _UpdateProductNames As Boolean = False
			' Both option flags default to False when oParams leaves them unset.
			If Not IsNothing(oParams.UpdateNamesOnExisting) Then
				_UpdateProductNames = oParams.UpdateNamesOnExisting
			End If
			Dim _TransferImages As Boolean = False
			If Not IsNothing(oParams.TransferImages) Then
				_TransferImages = oParams.TransferImages
			End If


            ' A fresh set of table objects, all on this instance's connection and built with
            ' OSCOMMERCE_TABLE_HEADER, carries the write.
            Dim oProduct As New os_product(OSCOMMERCE_TABLE_HEADER)
            oProduct._ConnectedDatabase = _ConnectedDatabase
            Dim oProductDescriptions As New os_product_description(OSCOMMERCE_TABLE_HEADER)
            oProductDescriptions._ConnectedDatabase = _ConnectedDatabase
            Dim oProductsDepartments As New os_product_to_category(OSCOMMERCE_TABLE_HEADER)
            oProductsDepartments._ConnectedDatabase = _ConnectedDatabase
            Dim oDepartments As New os_category(OSCOMMERCE_TABLE_HEADER)
            oDepartments._ConnectedDatabase = _ConnectedDatabase
            Dim oTaxCodes As New os_tax_class(OSCOMMERCE_TABLE_HEADER)
            oTaxCodes._ConnectedDatabase = _ConnectedDatabase

            Dim oCartFunctions As New clsGenericCart

            If grItem.parent_sku = "" Then


                With oProduct
                    .products_model = grItem.sku
                    ' A result of 0 here means no product has this SKU yet.
                    .products_id = .GetRecordID(.products_model)

                    If grItem.sell_tax_code_id <> "" Then
                        ' The external tax code is mapped to a local tax class id through
                        ' os_tax_class.
                        .products_tax_class_id = oTaxCodes.getInternalID(grItem.sell_tax_code_id, "external_id")
                    End If


                    If .products_id > 0 Then
                        ' An existing SKU always turns the call into an update, whatever the
                        ' caller passed; bNewRecord is ByVal so the caller's variable is
                        ' unaffected, and for an unknown SKU the caller's value is kept.
                        bNewRecord = False
                        .Load(.products_id)
                    End If

                    .version = grItem.version


                    ' New products get a description in language 1 whose text copies the name, an
                    ' added date of now and an available date of 1970-01-01.
                    If .products_id = 0 Then

                        'New Product data
                        With oProductDescriptions
                            .products_name = grItem.displayNameField
                            .products_description = .products_name
                            .products_id = oProduct.products_id
                            .language_id = 1
                        End With


                        .products_date_added = clCommon.MYSQLDateTime(Now())
                        .products_date_available = clCommon.MYSQLDateTime(CDate("1970-01-01"))
                        .products_image = "{NULL}"
                    Else
                        ' Existing products only get their description name changed when
                        ' UpdateNamesOnExisting is set.
                        If _UpdateProductNames Then
                            'changes are only made with the update params.
                            oProductDescriptions.products_name = grItem.displayNameField
                            oProductDescriptions.products_id = .products_id
                        End If
                    End If

                    ' Status is 1 only when stock is positive and the item is active: quantity 5
                    ' but inactive gives 0, as does quantity 0 while active.
                    If grItem.quantityAvailableField > 0 And grItem.isActiveField Then
                        .products_status = 1
                    Else
                        .products_status = 0
                    End If

                    If Not IsNothing(grItem.weightField) Then
                        .products_weight = grItem.weightField
                    End If

                    ' The first pricing entry flagged as base price sets the price; with none, the
                    ' price keeps its loaded or unset value.
                    For Each prc As RalleBex.Tables.GenericEntites.GEItemPrice In grItem.pricing
                        If prc.isBasePrice Then
                            .products_price = prc.exPrice
                            Exit For
                        End If
                    Next

                    ' Manufacturer is always set to 1.
                    .manufacturers_id = 1


                    If Not IsNothing(grItem.lastModifiedDateField) Then
                        .products_last_modified = grItem.lastModifiedDateField
                    End If

                    If Not IsNothing(grItem.weightField) Then
                        .products_weight = grItem.weightField
                    End If

                    If Not IsNothing(grItem.quantityAvailableField) Then .products_quantity = grItem.quantityAvailableField
                    ' On a failed store the first error on the connection is logged and the rest
                    ' of the write, including description, categories and image, is skipped.
                    If Not .Store(True) Then
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Error, _ConnectedDatabase._Connection.Errors.Item(0).Description)
                        blnSuccess = False
                    Else

                        ' The description is stored only when bNewRecord is still True; if that
                        ' fails the new product row is removed again so no product is left without
                        ' a description.
                        If bNewRecord Then
                            If Not oProductDescriptions.Store(True) Then
                                oProduct.Remove()
                                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Warning, "Product was saved but unable to save product description")
                                blnSuccess = False
                            Else
                                oProductDescriptions.SetPrimaryID(.products_id)
                            End If
                        ElseIf _UpdateProductNames Then
                            ' For updates the description store result becomes the overall result.
                            blnSuccess = oProductDescriptions.Store(True)
                        End If

                        'Departments
                        With oProductsDepartments
                            ._ConnectedDatabase = _ConnectedDatabase
                            ' Existing category links are deleted first and rebuilt from
                            ' webCategoryIDs; when that list is Nothing the product ends up with
                            ' no links.
                            .RemoveProductEntries(oProduct.products_id)
                            If Not IsNothing(grItem.webCategoryIDs) Then

                                For Each grCategoryLink In grItem.webCategoryIDs

                                    Dim oItem As New os_product_to_category(OSCOMMERCE_TABLE_HEADER)
                                    With oItem
                                        ._ConnectedDatabase = _ConnectedDatabase
                                        ' An external category id is used directly; otherwise the
                                        ' internal id is looked up through os_category.
                                        If Not IsNothing(grCategoryLink.externalIdField) Then
                                            .categories_id = grCategoryLink.externalIdField
                                        Else
                                            .categories_id = oDepartments.GetRecordID(grCategoryLink.internalIdField)
                                        End If
                                        .products_id = oProduct.products_id

                                        If Not .Store(True) Then
                                            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Error, "Unable to add primary category to item", "Sku: " & grItem.sku)
                                            blnSuccess = False
                                        End If

                                    End With

                                Next

                            End If

                        End With

                        If Not IsNothing(grItem.mainImage) Then

                            ' The image is only uploaded when TransferImages is set.
                            If Not IsNothing(grItem.mainImage) And _TransferImages Then

                                'if we have a main image.
                                If oCartFunctions.UploadImage(grItem, oParams) Then
                                    oProduct.version = grItem.version
                                    ' Image file name is WebImagePath without "images/", then the
                                    ' safe SKU, then the last four characters of the image path in
                                    ' lower case; "images/catalog/", a safe SKU of AB1 and pic.JPG
                                    ' give "catalog/AB1.jpg".
                                    oProduct.products_image = oParams.WebImagePath.Replace("images/", "") & clCommon.MakeSKUSafe(grItem.sku) & Right(grItem.mainImage.path, 4).ToLower

                                    ' Stores the product a second time so the image name is saved.
                                    oProduct.Store(True)
                                Else
                                    'failed uploading image
                                    _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Error, "Unable to transfer image for " & grItem.sku)
                                    blnSuccess = False
                                End If

                            End If
                        End If

                    End If

                End With

            Else

                ' Child items are not written; the call only fails, with a logged error, when no
                ' product has the parent SKU as its model.
                If oProduct.GetRecordID(grItem.parent_sku) <= 0 Then
                    _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Error, "Parent ID " & grItem.parent_sku & "  Not found for Item", "Sku: " & grItem.sku)
					blnSuccess = False
				End If
			End If

            Return blnSuccess

        Catch ex As Exception
            ' Unexpected exceptions are logged with the SKU and reported as False.
            _LogErrors.AddGenericErrorOld(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, RalleBex.ErrorSeverity.Error, "Unhandled Error ", "Sku: " & grItem.sku)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes only products_quantity for the row whose key equals this instance's products_id,
    ''' using the values already on the object; returns the ExecuteSQL result, or False on an
    ''' exception.
    ''' </summary>
    Function SetStock() As Boolean
        Try
            Dim sSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET products_quantity = " & products_quantity & " WHERE " & SafeName(_INDEX_FIELD) & " = " & products_id & ";"
            Return ExecuteSQL(sSQL)
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class

End Namespace
