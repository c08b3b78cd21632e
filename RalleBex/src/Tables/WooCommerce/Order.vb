' Talks to a WooCommerce store through the WooCommerceNET v2 client: it finds an order's store ID
' from an external ID, downloads all orders into GESale objects, and creates or updates product
' categories from GEDepartment records. Each method builds a fresh WCObject from
' _WooCommerceService, and the empty constructor does not set that field, so callers must assign
' it first. Each call waits on its Task by polling Wait(100) and running Application.DoEvents,
' which keeps the Windows Forms message loop responsive. Errors are caught, logged through the
' supplied clsErrorLogging and turned into 0, Nothing or False.
Imports WooCommerceNET
Imports WooCommerceNET.WooCommerce.v2
Imports RalleBex.Tables.GenericEntites

Namespace Tables.WooCommerce
    Public Class Order
        Inherits GenericDBObject

        Public _WooCommerceService As RestAPI
        Protected wc As WCObject
        Public OrderEntry As WooCommerceNET.WooCommerce.v2.Order

        Sub New()

        End Sub

        ''' <summary>
        ''' Scans orders 100 per page and returns the store id of the first order whose external_id
        ''' metadata, trimmed, equals externalid as text; for example, 57 matches a stored " 57 ".
        ''' It returns 0 once a page comes back empty and also on any failure, so callers cannot
        ''' tell an error from a miss.
        ''' </summary>
        Public Overloads Function getInternalID(ByVal externalid As Integer, ByRef _LogErrors As clsErrorLogging) As Integer
            Try
                wc = New WCObject(_WooCommerceService)
                Dim Filter As New Dictionary(Of String, String)
                Dim iPage As Integer = 1
                Dim GetCollectionResult As Task(Of List(Of WooCommerceNET.WooCommerce.v2.Order))
                Do
                    Filter("per_page") = "100"
                    Filter("page") = iPage.ToString
                    GetCollectionResult = wc.Order.GetAll(Filter)
                    ' If the task faulted, reading Result below throws, and control passes to the
                    ' Catch.
                    While Not GetCollectionResult.IsCompleted
                        GetCollectionResult.Wait(100)
                        Application.DoEvents()
                    End While
                    If GetCollectionResult.Result.Count = 0 Then Exit Do
                    For Each it As WooCommerceNET.WooCommerce.v2.Order In GetCollectionResult.Result
                        For Each itm As WooCommerceNET.WooCommerce.v2.OrderMeta In it.meta_data
                            If itm.key = "external_id" AndAlso Not IsNothing(itm.value) AndAlso itm.value.ToString.Trim = externalid.ToString Then
                                Return it.id.Value
                            End If
                        Next
                    Next
                    iPage += 1
                Loop
                Return 0
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return 0
            End Try

        End Function

        ''' <summary>
        ''' Pages through all orders with only a page filter, so the store's default page size
        ''' applies, and stops at the first empty page. Any exception, even one on a late page,
        ''' discards the orders gathered so far and returns Nothing.
        ''' </summary>
        Public Function getItems(ByRef _LogErrors As clsErrorLogging) As List(Of GESale)
            Try
                wc = New WCObject(_WooCommerceService)

                Dim Filter As New Dictionary(Of String, String)
                Dim FilterValue As Integer = 1
                Filter.Add("page", FilterValue.ToString)

                getItems = New List(Of GESale)

                Dim bEOR As Boolean = False
                While Not bEOR
                    Dim GetOrders As Task(Of List(Of WooCommerceNET.WooCommerce.v2.Order))
                    GetOrders = wc.Order.GetAll(Filter)
                    While Not GetOrders.IsCompleted
                        GetOrders.Wait(100)
                        Application.DoEvents()
                    End While
                    If GetOrders.Result.Count > 0 Then
                        For Each it As WooCommerceNET.WooCommerce.v2.Order In GetOrders.Result
                            Dim GOrder As New GESale
                            GOrder.internal_id = it.id.Value
                            GOrder.document_number = it.number
                            GOrder.sale_date = it.date_created.Value
                            GOrder.customer_entity = New GenericEntites.GECustomerEntity
                            GOrder.customer_entity.internal_id = it.customer_id.Value
                            ' Value on these nullable fields throws InvalidOperationException when
                            ' the store left them empty, which ends the whole fetch through the
                            ' Catch.
                            GOrder.freight_tax_amount = Convert.ToDouble(it.shipping_tax.Value)

                            GOrder.sale_inclusive_total = Convert.ToDouble(it.total.Value)
                            GOrder.item_list = New List(Of GenericEntites.GESaleItem)
                            For Each itm As WooCommerceNET.WooCommerce.v2.OrderLineItem In it.line_items
                                Dim OrderLine As New GESaleItem
                                OrderLine.line_id = itm.id.Value
                                OrderLine.item_id = itm.product_id.Value
                                OrderLine.sku = itm.sku
                                OrderLine.item_name = itm.name
                                OrderLine.quantity = itm.quantity.Value
                                OrderLine.tax_exclusive_price = Convert.ToDouble(itm.price.Value)
                                OrderLine.tax_exclusive_total = Convert.ToDouble(itm.subtotal.Value) ' quantity x price
                                OrderLine.tax_inclusive_total = Convert.ToDouble(itm.total.Value)
                                ' Derives a per-unit inclusive price from the line total: 30.00
                                ' over quantity 3 gives 10.00. Math.Max prevents division by zero,
                                ' so a quantity of 0 yields the line total itself.
                                OrderLine.tax_inclusive_price = OrderLine.tax_inclusive_total / Math.Max(OrderLine.quantity, 1)
                                GOrder.item_list.Add(OrderLine)
                            Next
                            For Each itm As WooCommerceNET.WooCommerce.v2.OrderMeta In it.meta_data
                                Select Case itm.key
                                    Case "external_id"
                                        ' A non-numeric external_id makes CInt throw and ends the
                                        ' fetch. If the key appears more than once, the last value
                                        ' wins.
                                        GOrder.external_id = CInt(itm.value)
                                End Select
                            Next
                            getItems.Add(GOrder)
                            Application.DoEvents()
                        Next
                        Application.DoEvents()
                        FilterValue += 1
                        Filter.Clear()
                        Filter.Add("page", FilterValue.ToString)
                    Else
                        bEOR = True
                    End If
                End While
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, clsErrorLogging.ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Adds the department as a category when bNewRecord is true; otherwise it updates the
        ''' category whose id is externalIdField. It returns True only if the finished task carries
        ''' no exception.
        ''' </summary>
        Public Overloads Function SaveRecord(grDepartment As GEDepartment, bNewRecord As Boolean, ByRef _LogErrors As clsErrorLogging) As Boolean
            Try
                wc = New WCObject(_WooCommerceService)

                Dim category As New WooCommerceNET.WooCommerce.v2.ProductCategory
                category.slug = grDepartment.slug
                category.name = grDepartment.displayNameField
                ' CInt throws on a non-numeric internalIdField, and the Catch logs that error with
                ' the department name.
                category.id = CInt(grDepartment.internalIdField)
                Dim CreateResult As Task(Of WooCommerceNET.WooCommerce.v2.ProductCategory)
                If bNewRecord Then
                    CreateResult = wc.Category.Add(category, Nothing)
                Else
                    CreateResult = wc.Category.Update(CInt(grDepartment.externalIdField), category, Nothing)
                End If
                While Not CreateResult.IsCompleted
                    CreateResult.Wait(100)
                    Application.DoEvents()
                End While
                If IsNothing(CreateResult.Exception) Then
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, clsErrorLogging.ErrorSeverity.MinorError, "Unhandled Error (Department: " & grDepartment.displayNameField & ")", "")
                Return False
            End Try


        End Function

    End Class

End Namespace
