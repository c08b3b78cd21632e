Imports RalleBex
Imports RalleBex.Tables
Imports System.Data
Imports System.Collections.Generic

Namespace ZenCart
Partial Public Class zc_product
    Inherits MYSQL_Table
    ''' <summary>
    ''' These are backing fields for the four properties whose getters convert with CInt or CDbl on
    ''' every read. Every other column uses an auto-property with its own hidden field.
    ''' </summary>
    Private _products_type As Integer?
    Private _products_ordered As Double?
    Private _products_quantity_order_min As Double?
    Private _products_quantity_order_units As Double?

    Public Property products_id As Nullable(Of Integer)

    Public Property products_type As Nullable(Of Integer)
        Get
            ' CInt turns the stored Integer? into an Integer, which the property type then widens
            ' back to Integer?.
            Return CInt(_products_type)
        End Get
        Set(value As Nullable(Of Integer))
            _products_type = value
        End Set
    End Property

    Public Property products_quantity As Nullable(Of Double)

    Public Property products_model As String

    Public Property products_image As String

    Public Property products_price As Nullable(Of Double)

    Public Property products_virtual As String

    Public Property products_date_added As Nullable(Of DateTime)

    Public Property products_last_modified As Nullable(Of DateTime)

    Public Property products_date_available As Nullable(Of DateTime)

    Public Property products_weight As Nullable(Of Double)

    Public Property products_status As Nullable(Of Integer)

    Public Property products_tax_class_id As Nullable(Of Integer)

    Public Property manufacturers_id As Nullable(Of Integer)

    Public Property products_ordered As Nullable(Of Double)
        Get
            Return CDbl(_products_ordered)
        End Get
        Set(value As Nullable(Of Double))
            _products_ordered = value
        End Set
    End Property

    Public Property products_quantity_order_min As Nullable(Of Double)
        Get
            Return CDbl(_products_quantity_order_min)
        End Get
        Set(value As Nullable(Of Double))
            _products_quantity_order_min = value
        End Set
    End Property

    Public Property products_quantity_order_units As Nullable(Of Double)
        Get
            Return CDbl(_products_quantity_order_units)
        End Get
        Set(value As Nullable(Of Double))
            _products_quantity_order_units = value
        End Set
    End Property

    Public Property products_priced_by_attribute As String

    Public Property product_is_free As String

    Public Property product_is_call As String

    Public Property products_quantity_mixed As String

    Public Property product_is_always_free_shipping As String

    Public Property products_qty_box_status As String

    Public Property products_quantity_order_max As Nullable(Of Double)

    Public Property products_sort_order As Nullable(Of Integer)

    Public Property products_discount_type As String

    Public Property products_discount_type_from As String

    Public Property products_price_sorter As Nullable(Of Double)

    Public Property master_categories_id As Nullable(Of Integer)

    Public Property products_mixed_discount_quantity As String

    Public Property metatags_title_status As String

    Public Property metatags_products_name_status As String

    Public Property metatags_model_status As String

    Public Property metatags_price_status As String

    Public Property metatags_title_tagline_status As String

    Public Property version As String
    Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "products", "products_id", sTableHeader & "products", Nothing)
        ' products_model is registered as the name column. GetRecordID and ActivateProducts also
        ' match products on this column and treat it as the SKU.
        Me._NAME_FIELD = "products_model"
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    Public Function GetRecordID(ByVal sProductSku As String) As Integer
        Try
            Dim sSQL As String
            ' The SKU is passed through clCommon.MYSQLText before it is placed inside the quoted
            ' literal. The query selects only the key column from the input table.
            sSQL = "SELECT " & Me.SafeName(_INDEX_FIELD) & " FROM " & Me.SafeName(_INPUT_TABLE) & " WHERE products_model = '" & clCommon.MYSQLText(sProductSku) & "' "

            Dim results As DataTable = GetDataTable(sSQL)
            If Not IsNothing(results) Then
                For Each orow As DataRow In results.Rows
                    ' Only the first row is returned. If SKU "A1" matches rows 12 and 15 in that
                    ' order, the result is 12, because the query has no ORDER BY.
                    Return CInt(orow(_INDEX_FIELD))
                Next
            Else
                Return 0
            End If
            ' Reached when the table comes back with no rows. A result of 0 is what SaveRecord
            ' uses to tell an unknown SKU from an existing product.
            Return 0
        Catch ex As Exception
            ' The catch only rethrows, so callers such as SaveRecord get the original exception.
            Throw
        End Try
    End Function

    Public Function DeactivateProducts() As Boolean
        ' There is no WHERE clause, so every product in the output table is set to status 0.
        ' Callers can pair this with ActivateProducts to enable only a chosen list.
        Dim sSQL As String = "UPDATE " & Me.SafeName(Me._OUTPUT_TABLE) & " SET products_status = '0';"
        Return Me.ExecuteSQL(sSQL, False)
    End Function

    Public Sub ActivateProducts(ByVal ProductIDs As String)
        ' ProductIDs is inserted as is and compared with products_model, not products_id. The
        ' caller must supply a ready SQL list such as 'A1','B2', because no quoting is added here.
        Dim sSQL As String = "UPDATE " & Me.SafeName(Me._OUTPUT_TABLE) & " SET products_status = '1'" _
        & " WHERE products_model IN (" & ProductIDs & ");"
        Me.ExecuteSQL(sSQL, False)
    End Sub


    Public Overloads Function getItems(ByVal oParams As GEItemParams, ByRef _LogErrors As clsErrorLogging) As List(Of GenericEntites.GEItem)
        Try
            Dim grItems As New List(Of GenericEntites.GEItem)


            ' Every record is read and each row is wrapped in a GEOCItem. A row is kept only when
            ' LoadDataRow returns True, so rows it rejects are dropped without a log entry.
            Dim oTable As DataTable = GetDataRecords("", "", True)

            For Each orow As DataRow In oTable.Rows
                Dim oGrItem As New GEOCItem
                If oGrItem.LoadDataRow(orow) Then
                    grItems.Add(oGrItem)
                End If
            Next

            Return grItems
        Catch ex As Exception
            _LogErrors.AddGenericErrorOld(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                          ErrorSeverity.Normal, "Unable to load items", "")
            ' On any exception the error is logged and Nothing is returned instead of an empty
            ' list, so callers must test for Nothing.
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Saves the item to the database
    ''' </summary>
    Public Overloads Function SaveRecord(ByVal grItem As GenericEntites.GEItem, ByVal bNewRecord As Boolean,
                                         ByVal oParams As GEItemParams, ByRef _LogErrors As clsErrorLogging) As Boolean
        ' Items without a parent_sku are inserted or updated, get a description on insert, have
        ' their category links rebuilt and can have an image uploaded. For child items the code
        ' only checks that the parent exists. Failures are logged and set the result to False, but
        ' later steps still run.
        Try
            Dim bReturn As Boolean = True
            Dim updateNames As Boolean = False
            ' An option left as Nothing counts as False.
            If Not IsNothing(oParams.UpdateNamesOnExisting) Then updateNames = oParams.UpdateNamesOnExisting
            Dim transferImages As Boolean = False
            If Not IsNothing(oParams.TransferImages) Then transferImages = oParams.TransferImages

            ' Each helper table is built from ZENCART_TABLE_HEADER and given this instance's
            ' connection. All reads and writes here go through that one connection, while Me
            ' supplies only the logging names.
            Dim zProduct As New zc_product(ZENCART_TABLE_HEADER) With {._ConnectedDatabase = Me._ConnectedDatabase}
            Dim zProducctDesc As New zc_product_description(ZENCART_TABLE_HEADER) With {._ConnectedDatabase = Me._ConnectedDatabase}

            Dim zProdToCat As New zc_product_to_category(ZENCART_TABLE_HEADER) With {._ConnectedDatabase = Me._ConnectedDatabase}

            Dim zCat As New zc_category(ZENCART_TABLE_HEADER) With {._ConnectedDatabase = Me._ConnectedDatabase}
            Dim zTax As New zc_tax_class(ZENCART_TABLE_HEADER) With {._ConnectedDatabase = Me._ConnectedDatabase}

            Dim oCartDB As New clsGenericCart
            If grItem.parent_sku = "" Then
                With zProduct
                    .products_model = grItem.sku
                    ' GetRecordID returns 0 for an unknown SKU. This 0 decides below whether the
                    ' product is treated as new.
                    .products_id = .GetRecordID(.products_model)
                    If grItem.sell_tax_code_id <> "" Then .products_tax_class_id = zTax.getInternalID(grItem.sell_tax_code_id, "external_id")
                    If .products_id > 0 Then
                        ' bNewRecord is only ever cleared, never set. If a caller passes False for
                        ' a SKU that is not found, the product row is stored but the description
                        ' is not.
                        bNewRecord = False
                        .Load(.products_id, Nothing)
                    End If
                    .version = grItem.version
                    ' For a new product the display name fills both the name and the description
                    ' text, with language 1. The available date is fixed at 1970-01-01.
                    If .products_id = 0 Then
                        zProducctDesc.products_name = grItem.displayNameField
                        zProducctDesc.products_description = zProducctDesc.products_name

                        With zProducctDesc
                            .products_id = zProduct.products_id
                            .language_id = 1
                        End With
                        .products_date_added = clCommon.MYSQLDateTime(Now)
                        .products_date_available = clCommon.MYSQLDateTime(CDate("1970-01-01"))
                        .products_image = "{NULL}"
                    ElseIf updateNames Then
                        zProducctDesc.products_name = grItem.displayNameField
                        zProducctDesc.products_id = .products_id
                    End If


                    ' A product is enabled only when it has stock and is active. A quantity of 0
                    ' with isActiveField True still gives status 0.
                    If grItem.quantityAvailableField > 0 AndAlso grItem.isActiveField = True Then
                        .products_status = 1
                    Else
                        .products_status = 0
                    End If


                    If Not IsNothing(grItem.weightField) Then .products_weight = grItem.weightField

                    ' The first price marked as base wins. If no base price exists, products_price
                    ' keeps its loaded or unset value.
                    For Each oItemPrice As GenericEntites.GEItemPrice In grItem.pricing
                        If oItemPrice.isBasePrice = True Then
                            .products_price = oItemPrice.exPrice
                            Exit For
                        End If
                    Next


                    ' Every saved product gets manufacturer 1, whatever it had before.
                    .manufacturers_id = 1

                    If Not IsNothing(grItem.lastModifiedDateField) Then
                        .products_last_modified = grItem.lastModifiedDateField
                    End If


                    If Not IsNothing(grItem.weightField) Then .products_weight = grItem.weightField

                    If Not IsNothing(grItem.quantityAvailableField) Then .products_quantity = grItem.quantityAvailableField


                    ' If the product row fails to store, the first connection error is logged.
                    ' Description, category and image steps are then skipped.
                    If .Store(True, "", False) = False Then
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Normal,
                                                       _ConnectedDatabase._Connection.Errors(0).Description, "")
                        bReturn = False
                    Else


                        If bNewRecord Then
                            If Not zProducctDesc.Store(True, "", False) Then 'remove the product 
                                ' A new product whose description cannot be stored is removed
                                ' again, so the pair is kept together.
                                zProduct.Remove()
                                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Critical,
                                                   "Product was saved but unable to save product description", "")
                                bReturn = False
                            Else
                                zProducctDesc.SetPrimaryID(zProduct.products_id)
                            End If
                        ElseIf updateNames Then
                            ' On an existing product the description is written only when names
                            ' are updated, and its Store result becomes the return value.
                            bReturn = zProducctDesc.Store(True, "", False)
                        End If
                        'remove all link to category --rebuild
                        zProdToCat._ConnectedDatabase = _ConnectedDatabase
                        ' All category links for the product are deleted first. If webCategoryIDs
                        ' is Nothing, the product ends up with no category links.
                        zProdToCat.RemoveProductEntries(zProduct.products_id)

                        If Not IsNothing(grItem.webCategoryIDs) Then
                            For Each oDepartment As GenericEntites.GEDepartment In grItem.webCategoryIDs
                                ' A fresh instance per department means each Store writes its own
                                ' link row.
                                zProdToCat = New zc_product_to_category(ZENCART_TABLE_HEADER)
                                With zProdToCat
                                    ._ConnectedDatabase = _ConnectedDatabase
                                    ' An external id is used directly as the category id.
                                    ' Otherwise the category is looked up by its internal id
                                    ' through zCat.GetRecordID.
                                    If Not IsNothing(oDepartment.externalIdField) Then
                                        .categories_id = CInt(oDepartment.externalIdField)
                                    Else
                                        .categories_id = zCat.GetRecordID(oDepartment.internalIdField)
                                    End If

                                    .products_id = zProduct.products_id
                                    ' A failed link is logged and the loop moves on to the next
                                    ' department.
                                    If Not .Store(True, "", False) Then
                                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                       ErrorSeverity.Normal, "Unable to add primary category to item", "Sku: " & grItem.sku)
                                        bReturn = False
                                    End If
                                End With
                            Next
                        End If

                        If Not IsNothing(grItem.mainImage) AndAlso Not IsNothing(grItem.mainImage) And transferImages Then
                            If oCartDB.UploadImage(grItem, oParams, False) Then
                                zProduct.version = grItem.version
                                ' The file name is the web path with "images/" removed, then the
                                ' safe SKU, then the last four characters of the source path in
                                ' lower case. For example, "images/products/" and "C:\p\pic.JPG"
                                ' give "products/" followed by the safe SKU and ".jpg".
                                zProduct.products_image = oParams.WebImagePath.Replace("images/", "") & clCommon.MakeSKUSafe(grItem.sku) & Right(grItem.mainImage.path, 4).ToLower()
                                ' The product row is stored a second time so that the new image
                                ' name is saved.
                                zProduct.Store(True, "", False)
                            Else
                                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                              ErrorSeverity.Normal, "Unable to transfer image for " & grItem.sku, "")
                                bReturn = False
                            End If
                        End If

                    End If

                End With

            Else 'If parent_sku = "" Then

                ' A child item writes nothing. It only succeeds when its parent_sku resolves to an
                ' existing product.
                If zProduct.GetRecordID(grItem.parent_sku) > 0 Then

                Else
                    _LogErrors.AddGenericErrorOld(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                   ErrorSeverity.Normal, "Parent ID " & grItem.parent_sku & "  Not found for Item", "Sku: " & grItem.sku)
                    bReturn = False
                End If

            End If


            Return bReturn
        Catch ex As Exception
            ' Any exception is logged with the SKU and the method returns False.
            _LogErrors.AddGenericErrorOld(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                ErrorSeverity.Normal,
                                                "Unhandled Error ",
                                                "Sku: " & grItem.sku)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the stock levels
    ''' </summary>
    Public Function SetStock() As Boolean
        Try
            'update records 
            Dim sSQL As String = "UPDATE " & Me.SafeName(Me._OUTPUT_TABLE) & " SET products_quantity = " & _products_quantity & " WHERE " & Me.SafeName(Me._INDEX_FIELD) & " = " & _products_id & ";"
            Return Me.ExecuteSQL(sSQL, False)
        Catch ex As Exception
            ' Exceptions are swallowed here without logging and only show up as a False result.
            Return False
        End Try
    End Function


End Class
End Namespace
