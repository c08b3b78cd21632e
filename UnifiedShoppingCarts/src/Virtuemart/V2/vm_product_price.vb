' Maps one row of the prefixed virtuemart_product_prices table and adds SQL helpers around it:
' price lookup by user and quantity, a duplicate-price check, price deletion, and syncing the
' has_prices flag on products. It also builds and removes a per-product "special" discount, which
' is a chain of linked rows in other table classes (category, English category text, calc,
' calc-category link and product-category links) created or deleted in a fixed order. The
' constructor stores the table prefix in modVirtuemart.JOOMLA_TABLE_HEADER, and every cross-table
' query and helper object here reads it. Helper objects are given this instance's
' _ConnectedDatabase so all work runs on the same connection.
Imports RalleBex.Tables
Namespace Virtuemart.V2
Public Class vm_product_price : Inherits MYSQL_Table

    ''' <summary>
    ''' Several backing fields are Nullable while their public properties are not, and vice versa,
    ''' so the types differ between storage and interface.
    ''' </summary>
    Private _virtuemart_product_id As Integer?
    Private _virtuemart_shoppergroup_id As Integer?
    Private _product_price As Double?
    Private _override As String
    Private _price_quantity_end As Integer
    Private _created_by As Integer
    Private _modified_by As Integer

    Public Property virtuemart_product_price_id As Integer?
    Public Property virtuemart_product_id As Integer
        Get
            ' Reading before any value is assigned throws, because .Value on an empty Nullable
            ' throws; the same holds for shopper group and price.
            Return _virtuemart_product_id.Value
        End Get
        Set(value As Integer)
            _virtuemart_product_id = value
        End Set
    End Property
    Public Property virtuemart_shoppergroup_id As Integer
        Get
            Return _virtuemart_shoppergroup_id.Value
        End Get
        Set(value As Integer)
            _virtuemart_shoppergroup_id = value
        End Set
    End Property
    Public Property product_price As Double
        Get
            Return _product_price.Value
        End Get
        Set(value As Double)
            _product_price = value
        End Set
    End Property
    Public Property override As Integer
        Get
            ' The value is stored as text and converted on each access, so a non-numeric stored
            ' string makes this getter throw.
            Return CInt(_override)
        End Get
        Set(value As Integer)
            _override = CStr(value)
        End Set
    End Property
    Public Property product_override_price As Double
    Public Property product_tax_id As Integer
    Public Property product_discount_id As Integer
    Public Property product_currency As Integer
    Public Property product_price_publish_up As Date?
    Public Property product_price_publish_down As Date?
    Public Property price_quantity_start As Integer
    Public Property price_quantity_end As Integer?
        Get
            Return _price_quantity_end
        End Get
        Set(value As Integer?)
            ' Precondition: assigning Nothing throws, because .Value is read from the empty
            ' Nullable; the same rule applies to created_by and modified_by.
            _price_quantity_end = value.Value
        End Set
    End Property
    Public Property created_on As Date?
    Public Property created_by As Integer?
        Get
            Return _created_by
        End Get
        Set(value As Integer?)
            _created_by = value.Value
        End Set
    End Property
    Public Property modified_on As Date?
    Public Property modified_by As Integer?
        Get
            Return _modified_by
        End Get
        Set(value As Integer?)
            _modified_by = value.Value
        End Set
    End Property
    Public Property locked_on As Date?

    Sub New(sTableHeader As String)
        ' Passes the prefixed table name as both table arguments, with virtuemart_product_price_id
        ' as the key column.
        MyBase.New(sTableHeader & "virtuemart_product_prices", "virtuemart_product_price_id", sTableHeader & "virtuemart_product_prices", Nothing)
        modVirtuemart.JOOMLA_TABLE_HEADER = sTableHeader

    End Sub
    ''' <summary>
    ''' Returns the lowest price over rows for the product whose quantity range contains iQty and
    ''' whose shopper group is one of the user's groups or group 0. For example, with iQty 10 and
    ''' rows (1–9, 5.00) and (10–99, 4.50), only the second range matches, giving 4.50.
    ''' </summary>
    Public Function getProductPrice(iProductID As Integer, iUserID As Integer, iQty As Integer) As Double
        Try
            Dim sSQL As String = "SELECT MIN(product_price) as product_price FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_product_id = " & iProductID & " AND " & iQty & " >= price_quantity_start AND " & iQty & " <= price_quantity_end AND (virtuemart_shoppergroup_id IN (SELECT virtuemart_shoppergroup_id FROM " & modVirtuemart.JOOMLA_TABLE_HEADER & "virtuemart_vmuser_shoppergroups WHERE virtuemart_user_id = " & iUserID & ") OR virtuemart_shoppergroup_id = 0) "

            Dim dt As DataTable = GetDataTable(sSQL)
            ' MIN without GROUP BY always yields one row, so when nothing matches the value is
            ' DBNull. CDbl then throws, and the Catch returns 0, so 0 means "no price" as well as
            ' "error".
            If dt.Rows.Count > 0 Then
                Return CDbl(dt.Rows(0)("product_price"))
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try


    End Function

    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        ' Only delegates to the base Store with the same arguments.
        Return MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)
    End Function
    Public Overridable Function IntegrityCheck() As String
        Try
            Dim sBadItems As String = ""
            Dim lListed As New List(Of String)
            ' Groups prices by product, shopper group and quantity start, keeps groups with more
            ' than one row, and joins products to get each SKU.
            Dim sSQL As String = "SELECT ItegrityCheck.*, p.product_sku FROM (SELECT COUNT(*) AS ItemCount, virtuemart_product_id, virtuemart_shoppergroup_id, price_quantity_start FROM " & SafeName(_INPUT_TABLE) & " GROUP BY virtuemart_product_id, virtuemart_shoppergroup_id, price_quantity_start) AS ItegrityCheck  JOIN " & modVirtuemart.JOOMLA_TABLE_HEADER & "virtuemart_products AS p ON ItegrityCheck.virtuemart_product_id = p.virtuemart_product_id  WHERE ItemCount > 1"
            Dim dtCheck As DataTable = GetDataTable(sSQL)
            ' An empty string means no duplicates, and callers can test for that.
            If dtCheck.Rows.Count = 0 Then Return ""
            sBadItems = "The following items appear to have multiple prices for the same customer group and quantity start: "
            For Each dr As DataRow In dtCheck.Rows
                ' One product can be duplicated under several shopper groups or quantity starts,
                ' so each SKU is listed only once.
                If Not lListed.Contains(dr("product_sku").ToString) Then
                    lListed.Add(dr("product_sku").ToString)
                    sBadItems &= dr("product_sku") & ","
                End If
            Next
            ' The built list ends with a comma before Chop is applied and the closing period is
            ' added.
            sBadItems = clCommon.Chop(sBadItems) & "."
            Return sBadItems
        Catch ex As Exception
            ' Errors are returned as message text rather than thrown, so a non-empty result can be
            ' either a report or a failure.
            Return "Unhandled error in Pricing Integrity Check, " & ex.Message
        End Try
    End Function
    Public Overridable Function RemoveBulkItemPrices(iItemIdList As List(Of Integer)) As Boolean
        Try
            ' An empty list skips the SQL and counts as success. For example, ids {3, 7} produce
            ' "IN (3,7)".
            If iItemIdList.Count > 0 Then
                Dim sSQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE virtuemart_product_id IN (" & String.Join(",", iItemIdList.ToArray) & ");"
                Return ExecuteSQL(sSQL, False)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Overridable Function RemoveItemPrices(iItemId As Integer) As Boolean
        Try
            ' Only positive ids issue a DELETE; other values reach the end of the function without
            ' an explicit Return.
            If iItemId > 0 Then
                Dim sSQL As String = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE virtuemart_product_id = " & iItemId & ";"
                Return ExecuteSQL(sSQL, False)
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Recomputes products.has_prices from whether any price row exists for each product.
    ''' </summary>
    Public Function SetPriceFlags() As Boolean
        Try
            Dim sSQL As String
            ' The flag is cleared first, and the second statement runs only if this one succeeds,
            ' so a failure leaves the flags only partly updated.
            sSQL = "UPDATE " & modVirtuemart.JOOMLA_TABLE_HEADER & "virtuemart_products SET has_prices = 0 WHERE virtuemart_product_id NOT IN (SELECT DISTINCT(virtuemart_product_id) FROM " & _INPUT_TABLE & ");"
            If ExecuteSQL(sSQL, False) Then
                sSQL = "UPDATE " & modVirtuemart.JOOMLA_TABLE_HEADER & "virtuemart_products SET has_prices = 1 WHERE virtuemart_product_id  IN (SELECT DISTINCT(virtuemart_product_id) FROM " & _INPUT_TABLE & ");"
                Return ExecuteSQL(sSQL, False)
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Builds a per-product discount as a chain of rows, each step running only if the previous
    ''' Store succeeded. A failure stops the chain, but rows already stored stay in place.
    ''' </summary>
    Public Function CreatePriceCalc(iProductID As Integer, dNormalPrice As Double, dSpecialPrice As Double) As Boolean
        Try
            Dim bResult As Boolean = True
            ' The product is loaded only to supply product_sku for the names and slug below.
            Dim vmp As New vm_product(modVirtuemart.JOOMLA_TABLE_HEADER) : vmp._ConnectedDatabase = _ConnectedDatabase
            With vmp
                .Load(iProductID, Nothing)
            End With
            Dim vmc As New vm_category(modVirtuemart.JOOMLA_TABLE_HEADER) : vmc._ConnectedDatabase = _ConnectedDatabase
            With vmc
                ' getSpecialCategoryID finds this product's special category, whose cat_params tag
                ' matches the one set next. A result of 0 is treated below as a new row, and
                ' Store(True, ...) updates duplicates.
                .virtuemart_category_id = .getSpecialCategoryID(iProductID)
                .cat_params = "type=""product_special_category""|virtuemart_product_id=""" & iProductID & """|"
                .published = 0
                .modified_on = Now
            End With
            With vmc
                If .virtuemart_category_id = 0 Then .created_on = Now
                bResult = .Store(True, "", False)
            End With
            If bResult Then
                Dim vmce As New vm_category_en_gb(modVirtuemart.JOOMLA_TABLE_HEADER) : vmce._ConnectedDatabase = _ConnectedDatabase
                vmce.virtuemart_category_id = vmc.virtuemart_category_id
                vmce.category_name = "Special Category for " & vmp.product_sku
                vmce.category_description = vmce.category_name
                ' The slug is "special_" plus the lowercased SKU, so a product with a Nothing SKU
                ' throws here and the Catch returns False.
                vmce.slug = "special_" & vmp.product_sku.ToLower
                bResult = vmce.StoreCategory
            End If
            Dim vmc2 As vm_calcs = Nothing
            If bResult Then
                vmc2 = New vm_calcs(modVirtuemart.JOOMLA_TABLE_HEADER) : vmc2._ConnectedDatabase = _ConnectedDatabase
                With vmc2
                    ' Reuses the product's existing special calc when found, so repeated calls
                    ' update one calc instead of adding another.
                    .virtuemart_calc_id = .getSpecialCalcID(iProductID)
                    .virtuemart_vendor_id = 1
                    .calc_params = "type=""product_special_calc""|virtuemart_product_id=""" & iProductID & """|"
                    .calc_name = "Special Calculation for " & vmp.product_sku
                    .calc_descr = .calc_name
                    .calc_kind = "DBTax"
                    .calc_value_mathop = "-"
                    ' The calc subtracts a fixed amount: a normal price of 20 and a special price
                    ' of 15 store 5 with operator "-".
                    .calc_value = dNormalPrice - dSpecialPrice
                    .calc_currency = .getCurrency
                    .has_categories = 1
                    .published = 1
                End With
                With vmc2
                    If .virtuemart_calc_id = 0 Then .created_on = Now
                    .modified_on = Now
                    bResult = .Store(True, "", False)
                End With
            End If
            If bResult Then
                Dim vmcc As New vm_calc_categories(modVirtuemart.JOOMLA_TABLE_HEADER) : vmcc._ConnectedDatabase = _ConnectedDatabase
                vmcc.virtuemart_category_id = vmc.virtuemart_category_id
                vmcc.virtuemart_calc_id = vmc2.virtuemart_calc_id
                ' getID looks up an existing link for this calc/category pair so that Store
                ' updates it rather than duplicating it.
                vmcc.id = vmcc.getID(vmcc.virtuemart_calc_id, vmcc.virtuemart_category_id)
                bResult = vmcc.Store(True, "", False)
            End If
            If bResult Then
                Dim vmpc As New vm_product_categories(modVirtuemart.JOOMLA_TABLE_HEADER) : vmpc._ConnectedDatabase = _ConnectedDatabase
                With vmpc
                    ' Links the product to its special category, which ties it to the calc through
                    ' the calc-category link.
                    .id = .getID(iProductID, vmc.virtuemart_category_id)
                    .virtuemart_product_id = iProductID
                    .virtuemart_category_id = vmc.virtuemart_category_id
                    .ordering = 0
                End With
                bResult = vmpc.Store(True, "", False)
            End If

            If bResult Then
                ' Asking with product id 0 gives a second category; when one exists, the product
                ' is also linked to it.
                Dim iCatID As Integer = vmc.getSpecialCategoryID(0)
                If iCatID > 0 Then
                    Dim vmpc As New vm_product_categories(modVirtuemart.JOOMLA_TABLE_HEADER) : vmpc._ConnectedDatabase = _ConnectedDatabase
                    With vmpc
                        .id = .getID(iProductID, iCatID)
                        .virtuemart_product_id = iProductID
                        .virtuemart_category_id = iCatID
                    End With
                    bResult = vmpc.Store(True, "", False)
                End If
            End If
            Return bResult
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Undoes CreatePriceCalc for one product. The inner Try catches everything, so the outer Catch
    ''' is not reached by code inside it.
    ''' </summary>
    Public Function removeSpecial(iProductID As Integer) As Boolean
        Try
            Try
                Dim vmp As New vm_product(modVirtuemart.JOOMLA_TABLE_HEADER) : vmp._ConnectedDatabase = _ConnectedDatabase
                With vmp
                    .Load(iProductID, Nothing)
                    ' Stores only when product_special is set, which avoids a write when there is
                    ' nothing to clear.
                    If .product_special > 0 Then .product_special = 0 : .Store(True, "", False)
                End With

                Dim vmc As New vm_category(modVirtuemart.JOOMLA_TABLE_HEADER) : vmc._ConnectedDatabase = _ConnectedDatabase
                ' With no special category the rest is skipped and the method still returns True.
                With vmc : .virtuemart_category_id = .getSpecialCategoryID(iProductID) : End With
                With vmc
                    If .virtuemart_category_id > 0 Then

                        Dim vmc2 As New vm_calcs(modVirtuemart.JOOMLA_TABLE_HEADER) : vmc2._ConnectedDatabase = _ConnectedDatabase
                        With vmc2
                            .virtuemart_calc_id = .getSpecialCalcID(iProductID)
                            ' Inside nested With blocks, each leading dot refers to the innermost
                            ' object. The calc-category link is found by its calc/category pair,
                            ' and the product link is found inside it.
                            With New vm_calc_categories(modVirtuemart.JOOMLA_TABLE_HEADER) : ._ConnectedDatabase = _ConnectedDatabase
                                .virtuemart_category_id = vmc.virtuemart_category_id
                                .virtuemart_calc_id = vmc2.virtuemart_calc_id
                                .id = .getID(.virtuemart_calc_id, .virtuemart_category_id)
                                With New vm_product_categories(modVirtuemart.JOOMLA_TABLE_HEADER) : ._ConnectedDatabase = _ConnectedDatabase
                                    .id = .getID(iProductID, vmc.virtuemart_category_id)
                                    .virtuemart_product_id = iProductID
                                    .virtuemart_category_id = vmc.virtuemart_category_id
                                    ' Deletion runs innermost first: the product-category link,
                                    ' then the calc-category link, then the calc. The special
                                    ' category row itself is not removed here.
                                    .Remove()
                                End With
                                .Remove()
                            End With
                            .Remove()
                        End With


                    End If
                End With
                ' True only means no exception was raised; the results of Store and Remove are not
                ' checked.
                Return True
            Catch ex As Exception
                Return False
            End Try

        Catch ex As Exception
            Return False
        End Try

    End Function


End Class
End Namespace
