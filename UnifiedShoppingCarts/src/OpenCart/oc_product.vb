Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace OpenCart

''' <summary>
''' Maps the product table under the store's table prefix, keyed by product_id. The SKU links a
''' product to its accounting item.
''' </summary>
Public Class oc_product
    Inherits MYSQL_Table

    Public Property product_id As Integer?
    Public Property model As String
    Public Property sku As String
    Public Property quantity As Double?
    Public Property status As Integer?
    Public Property price As Double?
    Public Property weight As Double?
    Public Property tax_class_id As Integer?
    Public Property date_added As String
    Public Property date_modified As String
    Public Property version As String

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "product", "product_id", sTableHeader & "product", Nothing)
        ' The prefix is kept so that SaveRecord can build the sibling tables (description, store
        ' link, tax class, categories) under the same prefix as this product table.
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    ''' <summary>
    ''' The product_id of the product with this SKU, or 0.
    ''' </summary>
    Public Function GetRecordID(ByVal sSku As String) As Integer
        Return GetIDByField(sSku, "sku")
    End Function

    ''' <summary>
    ''' Every product as a generic item (SKU, ID, quantity, version and dates), or Nothing on error.
    ''' </summary>
    Public Function getItems(ByVal oParams As GEItemParams, ByRef _LogErrors As clsErrorLogging) As List(Of GEItem)
        Try
            Dim lstItems As New List(Of GEItem)
            For Each drRow As DataRow In GetDataRecords("", "", True).Rows
                Dim oItem As New GEOCItem
                ' A row that LoadDataRow rejects is skipped and the rest are still returned. One
                ' bad row does not fail the batch.
                If oItem.LoadDataRow(drRow) Then lstItems.Add(oItem)
            Next
            Return lstItems
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to load products", "")
            ' Nothing, not an empty list, signals failure, so callers must tell the two apart.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Saves an accounting item as a product found by SKU: a new one also gets its description
    ''' and store link, and every save rewrites its category links. Child items (with a parent SKU)
    ''' are not stored; their parent must exist.
    ''' </summary>
    Public Function SaveRecord(ByVal grItem As GEItem, ByVal bNewRecord As Boolean, ByVal oParams As GEItemParams, ByRef _LogErrors As clsErrorLogging) As Boolean
        Try
            ' A separate instance does the lookup, load and store, so the fields of the instance
            ' this is called on are left unchanged.
            Dim oProduct As New oc_product(OPENCART_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
            ' Child items are never written. The call succeeds only when a product already carries
            ' the parent SKU; otherwise it logs and fails.
            If Not String.IsNullOrEmpty(grItem.parent_sku) Then
                If oProduct.GetRecordID(grItem.parent_sku) > 0 Then Return True
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Parent ID " & grItem.parent_sku & " not found for Item", "Sku: " & grItem.sku)
                Return False
            End If

            With oProduct
                .product_id = .GetRecordID(grItem.sku)
                ' The incoming bNewRecord is overwritten. A product counts as new only when no row
                ' has this SKU, which makes repeated saves of one item update rather than
                ' duplicate.
                bNewRecord = .product_id <= 0
                ' Loading first means that any column not assigned below keeps its stored value
                ' when the row is written back.
                If Not bNewRecord Then .Load(.product_id)
                .sku = grItem.sku
                .model = grItem.sku
                .version = grItem.version
                ' The tax class is found by the external_id that equals the accounting tax code.
                ' With no code, an existing product keeps its loaded class.
                If Not String.IsNullOrEmpty(grItem.sell_tax_code_id) Then
                    .tax_class_id = New oc_tax_class(OPENCART_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}.getInternalID(grItem.sell_tax_code_id, "external_id")
                End If
                ' The status is reset on every save and is 1 only when stock is above zero and the
                ' item is active. Quantity 0 on an active item gives 0, and quantity 5 on an
                ' inactive item gives 0.
                .status = 0
                If grItem.quantityAvailableField > 0 And grItem.isActiveField Then .status = 1
                If Not IsNothing(grItem.quantityAvailableField) Then .quantity = grItem.quantityAvailableField
                If Not IsNothing(grItem.weightField) Then .weight = grItem.weightField
                ' Only the first price flagged as base sets the price, ex tax. With no base price,
                ' an existing product keeps its loaded price.
                For Each oPrice As GEItemPrice In grItem.pricing
                    If oPrice.isBasePrice Then
                        .price = oPrice.exPrice
                        Exit For
                    End If
                Next
                .date_modified = clCommon.MYSQLDateTime(Now)
                ' Both dates share one timestamp on insert. Later saves move only date_modified.
                If bNewRecord Then .date_added = .date_modified
            End With
            ' A failed product store returns before any description, store or category rows are
            ' touched.
            If Not oProduct.Store(True) Then
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to save item", "Sku: " & grItem.sku)
                Return False
            End If

            ' From here on, failures only turn the result False. The product row already stored
            ' stays in place.
            Dim bResult As Boolean = True
            If bNewRecord Then
                ' A new product gets its description in language 1, with the display name used
                ' both as name and meta_title.
                Dim oDescription As New oc_product_description(OPENCART_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase,
                    .product_id = oProduct.product_id, .language_id = 1, .name = grItem.displayNameField, .description = grItem.webDescriptionField, .meta_title = grItem.displayNameField}
                Dim oStore As New oc_product_store(OPENCART_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase, .product_id = oProduct.product_id, .store_id = 0}
                ' Or does not short-circuit, so the store link is still attempted when the
                ' description store fails.
                If Not oDescription.Store(False) Or Not oStore.Store(False) Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Product was saved but its description or store link was not", "Sku: " & grItem.sku)
                    bResult = False
                End If
            ElseIf oParams.UpdateNamesOnExisting Then
                Dim oDescription As New oc_product_description(OPENCART_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                ' If no description row loads, nothing is written and the result stays True.
                If oDescription.Load(oProduct.product_id) Then
                    oDescription.name = grItem.displayNameField
                    bResult = oDescription.Store(True)
                End If
            End If

            ' A Nothing category list leaves the existing links untouched. An empty list removes
            ' all links, since the delete runs and nothing is re-added.
            If Not IsNothing(grItem.webCategoryIDs) Then
                Dim oLinks As New oc_product_to_category(OPENCART_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                Dim oCategories As New oc_category(OPENCART_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
                ' All links for the product are deleted before the current set is inserted, so
                ' every save replaces the category links rather than merging them.
                oLinks.RemoveProductEntries(oProduct.product_id)
                For Each grCategory As GEDepartment In grItem.webCategoryIDs
                    Dim oLink As New oc_product_to_category(OPENCART_TABLE_HEADER) With {._ConnectedDatabase = _ConnectedDatabase, .product_id = oProduct.product_id}
                    ' An external id is used directly as the category_id. Otherwise the category
                    ' is looked up by the accounting internal id.
                    If Not IsNothing(grCategory.externalIdField) Then
                        oLink.category_id = grCategory.externalIdField
                    Else
                        oLink.category_id = oCategories.GetRecordID(grCategory.internalIdField)
                    End If
                    ' A failed link is logged and the loop goes on, so the other categories are
                    ' still linked.
                    If Not oLink.Store(True) Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to add category to item", "Sku: " & grItem.sku)
                        bResult = False
                    End If
                Next
            End If
            Return bResult
        Catch ex As Exception
            ' Any rows stored before the exception stay written; only the result reports failure.
            _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unhandled Error ", "Sku: " & grItem.sku)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes quantity and status to the product with this product_id.
    ''' </summary>
    Public Function SetStock() As Boolean
        Try
            ' The values come from this instance's own quantity, status and product_id, which the
            ' caller must set first. Only the table and key names go through SafeName, while the
            ' values are bound as parameters.
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand("UPDATE " & SafeName(_OUTPUT_TABLE) & " SET quantity = @quantity, status = @status WHERE " & SafeName(_INDEX_FIELD) & " = @id;", _ConnectedDatabase._Connection_V2)
                cmd.Parameters.AddWithValue("@quantity", Val(quantity)) : cmd.Parameters.AddWithValue("@status", Val(status)) : cmd.Parameters.AddWithValue("@id", Val(product_id))
                ' The number of affected rows is not checked, so an id that matches no product
                ' still returns True.
                cmd.ExecuteNonQuery()
                Return True
            End Using
        Catch ex As Exception
            ' A failure here is not logged; the caller sees only False.
            Return False
        End Try
    End Function
End Class

''' <summary>
''' A product's name and description in one language, keyed by product_id.
''' </summary>
Public Class oc_product_description
    Inherits MYSQL_Table

    Public Property product_id As Integer?
    Public Property language_id As Integer?
    Public Property name As String
    Public Property description As String
    Public Property meta_title As String

    Public Sub New(ByVal sTableHeader As String)
        ' The key is product_id, the same as the product table's, which is what lets SaveRecord
        ' load a description with the product's id.
        MyBase.New(sTableHeader & "product_description", "product_id", sTableHeader & "product_description", Nothing)
    End Sub
End Class

''' <summary>
''' The order statuses, keyed by order_status_id; orders find a status by its name.
''' </summary>
Public Class oc_order_status
    Inherits MYSQL_Table

    Public Property order_status_id As Integer?
    Public Property language_id As Integer?
    Public Property name As String

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "order_status", "order_status_id", sTableHeader & "order_status", Nothing)
    End Sub
End Class

''' <summary>
''' An order line, keyed by order_product_id.
''' </summary>
Public Class oc_order_product
    Inherits MYSQL_Table

    Public Property order_product_id As Integer?
    Public Property order_id As Integer?
    Public Property product_id As Integer?
    Public Property name As String
    Public Property model As String
    Public Property quantity As Double?
    Public Property price As Double?
    Public Property total As Double?
    Public Property tax As Double?

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "order_product", "order_product_id", sTableHeader & "order_product", Nothing)
    End Sub
End Class

''' <summary>
''' An order's status history row, keyed by order_history_id.
''' </summary>
Public Class oc_order_history
    Inherits MYSQL_Table

    Public Property order_history_id As Integer?
    Public Property order_id As Integer?
    Public Property order_status_id As Integer?
    Public Property notify As Integer?
    Public Property comment As String
    Public Property date_added As Date?

    Public Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "order_history", "order_history_id", sTableHeader & "order_history", Nothing)
    End Sub
End Class

End Namespace
