' Maps two VirtueMart tables onto vmTable record classes: product custom fields and manufacturer
' media links. It also rebuilds a product's custom-field options from a prefixed property string.
' SaveCustomFieldsForAll is the entry point. It turns the "sel:", "str:" or "val:" prefix into a
' lookup query, then hands warranty, custom ID 1 and add-on fields to dedicated helpers. For any
' other field it makes sure a parent custom-field row exists and then replaces that row's plugin
' value links. Each helper clears the product's existing rows for its custom ID through
' RemoveCustomFieldsForProduct before writing new ones. Table names are built from the configured
' VirtueMart table prefix.
Imports RalleBex
Imports RalleBex.Commerce.ProductLib
Imports RalleBex.Tables
Imports RalleBex.Transfer

''' <summary>
''' Record class for the prefixed virtuemart_product_customfields table. The double-underscore
''' properties are aliases over the same backing fields as customfield_value, customfield_price and
''' customfield_params, so writing through either name changes what both return.
''' </summary>
Public Class VM2_ProductCustomFields
    Inherits vmTable

    'Enums-----------------------------------------------------------------------
    Enum CustomValueType
        unknown_type = 0
        select_value = 1
        string_value = 2
        numeric_value = 3
    End Enum
    '-------------End Enums------------------------------------------------------

    Protected _virtuemart_customfield_id As Integer
    Protected _virtuemart_product_id As Integer
    Protected _virtuemart_custom_id As Integer
    Protected _customfield_value As String
    ''' <summary>
    ''' Nullable so a row can be built without a price; the warranty and add-on paths fill it in,
    ''' the related-product path leaves it empty.
    ''' </summary>
    Protected _customfield_price As Double?
    Protected _customfield_params As String
    Protected _published As String
    Protected _created_on As DateTime?
    Protected _created_by As Integer
    Protected _modified_on As DateTime?
    Protected _modified_by As Integer
    Protected _locked_on As DateTime?
    Protected _locked_by As Integer
    Protected _ordering As Integer

    Public Property virtuemart_customfield_id As Integer
        Get
            Return _virtuemart_customfield_id
        End Get
        Set(value As Integer)
            _virtuemart_customfield_id = value
        End Set
    End Property

    Public Property virtuemart_product_id As Integer
        Get
            Return _virtuemart_product_id
        End Get
        Set(value As Integer)
            _virtuemart_product_id = value
        End Set
    End Property

    Public Property virtuemart_custom_id As Integer
        Get
            Return _virtuemart_custom_id
        End Get
        Set(value As Integer)
            _virtuemart_custom_id = value
        End Set
    End Property

    Public Property customfield_value As String
        Get
            Return _customfield_value
        End Get
        Set(value As String)
            _customfield_value = value
        End Set
    End Property

    ''' <summary>
    ''' Alias of customfield_value; both properties read and write _customfield_value.
    ''' </summary>
    Public Property __custom_value As String
        Get
            Return _customfield_value
        End Get
        Set(value As String)
            _customfield_value = value
        End Set
    End Property

    Public Property customfield_price As Double?
        Get
            Return _customfield_price
        End Get
        Set(value As Double?)
            _customfield_price = value
        End Set
    End Property

    ''' <summary>
    ''' Alias of customfield_price over the same nullable backing field.
    ''' </summary>
    Public Property __custom_price As Double?
        Get
            Return _customfield_price
        End Get
        Set(value As Double?)
            _customfield_price = value
        End Set
    End Property

    Public Property customfield_params As String
        Get
            Return _customfield_params
        End Get
        Set(value As String)
            _customfield_params = value
        End Set
    End Property

    ''' <summary>
    ''' Alias of customfield_params over the same backing field.
    ''' </summary>
    Public Property __custom_param As String
        Get
            Return _customfield_params
        End Get
        Set(value As String)
            _customfield_params = value
        End Set
    End Property

    Public Property published As String
        Get
            Return _published
        End Get
        Set(value As String)
            _published = value
        End Set
    End Property

    Public Property created_on As DateTime?
        Get
            Return _created_on
        End Get
        Set(value As DateTime?)
            _created_on = value
        End Set
    End Property

    Public Property created_by As Integer
        Get
            Return _created_by
        End Get
        Set(value As Integer)
            _created_by = value
        End Set
    End Property

    Public Property modified_on As DateTime?
        Get
            Return _modified_on
        End Get
        Set(value As DateTime?)
            _modified_on = value
        End Set
    End Property

    Public Property modified_by As Integer
        Get
            Return _modified_by
        End Get
        Set(value As Integer)
            _modified_by = value
        End Set
    End Property

    Public Property locked_on As DateTime?
        Get
            Return _locked_on
        End Get
        Set(value As DateTime?)
            _locked_on = value
        End Set
    End Property

    Public Property locked_by As Integer
        Get
            Return _locked_by
        End Get
        Set(value As Integer)
            _locked_by = value
        End Set
    End Property

    Public Property ordering As Integer
        Get
            Return _ordering
        End Get
        Set(value As Integer)
            _ordering = value
        End Set
    End Property

    'Custom Code-----------------------------------------------------------

    Protected nvcWarrantyItems As System.Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' Passes the prefixed table name as both input and output table and virtuemart_customfield_id
    ''' as the index column, then fills the vmTable naming fields that the base class works with.
    ''' </summary>
    Public Sub New()
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix &
               "virtuemart_product_customfields",
               "virtuemart_customfield_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_customfields")

        'Initialise variables
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "product_customfields"
        ' The output table is set to whatever the input table holds at this point, so reads and
        ' writes target one table.
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        'Src:Dest  -- _SRC tables are imported in the order that they are displayed in whichever grid they are viewed
        _SRC_MAPPING_FIELDS = New ArrayList
        ' Each mapping list holds a single empty entry.
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _INDEX_FIELD = "virtuemart_customfield_id"
        _NAME_FIELD = "custom_param"
        _IN_MYOB_FIELD_NAME = ""
    End Sub

    ''' <summary>
    ''' Only RecordID reaches the base Load; UserID is accepted and not passed on.
    ''' </summary>
    Public Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
        MyBase.Load(RecordID)
    End Sub

    ''' <summary>
    ''' Returns the custom-field row id for one product and custom-definition pair. It gives 0 when
    ''' no row matches or when any exception occurs, so callers treat 0 as "not found". If several
    ''' rows match, the first row the database returns is used.
    ''' </summary>
    Public Function getRecordID(ProductID As Integer, CustomID As Integer) As Integer

        Try
            Dim sSQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " AS id" &
                                 " FROM " & SafeName(_INPUT_TABLE) &
                                 " WHERE virtuemart_product_id = " & ProductID.ToString & " " &
                                 " AND virtuemart_custom_id = " & CustomID &
                                 ";"

            Dim rst As DataTable

            rst = GetDataTable(sSQL)
            If rst.Rows.Count > 0 Then
                ' Val turns the id column's text into a number, e.g. "42" becomes 42.
                Return Val(rst.Rows(0)("id").ToString)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' The first four characters of sCustomProperties choose how the option values are matched, and
    ''' any other prefix returns False at once. Warranty, ID 1 and add-on fields go to their own
    ''' helpers. All other fields get a parent row with value "customfieldsforall", and its
    ''' customsforall links are deleted and reinserted from the lookup query.
    ''' </summary>
    Public Function SaveCustomFieldsForAll(clProduct As VM2_Product, iVirtuemartCustomID As Integer, sCustomProperties As String, dicAddOnProducts As Dictionary(Of Integer, VM2_CustomsforAllValues)) As Boolean

        Try
            Dim blnOK As Boolean = True

            Dim iWarrantyID As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.warranty_field_id
            Dim iAddOnID As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.addon_product_field
            ' Base lookup into the customsforall values table; each prefix branch below appends
            ' its own WHERE clause, always restricted to this custom ID.
            Dim sSql As String = "SELECT `customsforall_value_id` " & "FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_custom_plg_customsforall_values` "
            ' Worked case: "sel:12,15" is stripped to "12,15", giving WHERE `external_id` In
            ' (12,15) AND virtuemart_custom_id = n.
            Select Case Left(sCustomProperties, 4)

                Case "sel:"
                    'Pattern is sel:externalID|quantity,externalID|quantity
                    sCustomProperties = Right(sCustomProperties, Len(sCustomProperties) - 4)
                    ' SqlInList emits numeric ids bare and quotes and escapes anything else.
                    sSql &= " WHERE `external_id` In (" & SqlInList(sCustomProperties) & ")" & " AND virtuemart_custom_id = " & iVirtuemartCustomID & ";"

                Case "str:"
                    'Pattern is str:expression
                    sCustomProperties = Right(sCustomProperties, Len(sCustomProperties) - 4)
                    sSql &= " WHERE `external_id` In (" & SqlInList(sCustomProperties) & ")" & " AND virtuemart_custom_id = " & iVirtuemartCustomID & ";"

                Case "val:"
                    'Pattern is val:expression
                    sCustomProperties = Right(sCustomProperties, Len(sCustomProperties) - 4)
                    ' Matches value rows whose min..max range contains the number, e.g. "val:250"
                    ' selects ranges such as 200–300. Val returns 0 for text that does not start
                    ' with a number.
                    sSql &= " WHERE " & Val(sCustomProperties) & " BETWEEN `min` AND `max`"
                    sSql &= " AND virtuemart_custom_id = " & iVirtuemartCustomID & ";"

                Case Else
                    Return False


            End Select

            ' The dispatch runs after the prefix has been stripped, so helpers receive the bare
            ' comma-split list. VB takes the first Case that matches, so if the warranty or add-on
            ' ID equals 1 or each other, the earlier branch wins. The lookup query built above
            ' runs only for IDs that fall through.
            Select Case iVirtuemartCustomID

                Case iWarrantyID
                    Return AddExtendedWarranty(clProduct.product_id, sCustomProperties.Split(","))

                Case 1
                    Return AddRelatedProducts(clProduct.product_id, sCustomProperties.Split(","))

                Case iAddOnID
                    Return AddProductAddons(clProduct.product_id, sCustomProperties.Split(","), dicAddOnProducts)


            End Select

            Dim sExecSQL As String = ""

            ' Ensures a parent custom-field row exists for this product and definition. A new row
            ' is stored unpublished and its id is fetched again with getRecordID, not read from
            ' the object.
            Dim iCustomFieldID As Integer = getRecordID(clProduct.virtuemart_product_id, iVirtuemartCustomID)
            If iCustomFieldID = 0 Then
                Dim clVM2ProdCustomFld As New VM2_ProductCustomFields
                clVM2ProdCustomFld._ConnectedDatabase = _ConnectedDatabase
                clVM2ProdCustomFld.virtuemart_product_id = clProduct.virtuemart_product_id
                clVM2ProdCustomFld._virtuemart_custom_id = iVirtuemartCustomID
                clVM2ProdCustomFld.customfield_value = "customfieldsforall"
                If iVirtuemartCustomID = iWarrantyID Then
                    Dim clProdPrice As New VM2_ProductPrice
                    clProdPrice._ConnectedDatabase = _ConnectedDatabase
                    clVM2ProdCustomFld.customfield_price =
                        clProdPrice.getProductPrice(clProduct.virtuemart_product_id, 0, 1)

                End If
                clVM2ProdCustomFld.published = 0

                If clVM2ProdCustomFld.Store(False, "", False) Then
                    iCustomFieldID = getRecordID(clProduct.virtuemart_product_id, iVirtuemartCustomID)
                Else
                    Return False
                End If

                clVM2ProdCustomFld = Nothing

            End If

            ' Still 0 here means the new row could not be found after storing, so nothing is
            ' linked.
            If iCustomFieldID = 0 Then
                Return False
            Else
                ' Existing links for this product and field are deleted first, so the insert below
                ' replaces them. A failed delete only clears blnOK and processing continues.
                sExecSQL = "DELETE FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix &
                       "virtuemart_product_custom_plg_customsforall WHERE virtuemart_product_id = " &
                       clProduct.virtuemart_product_id &
                       " And customfield_id = " & iCustomFieldID & ";"

                If Not ExecuteSQL(sExecSQL, False) Then
                    blnOK = False
                End If

                ' A Nothing result returns False, but an empty result throws with the searched
                ' values in the message so the caller sees which ids were unmatched.
                Dim rst As DataTable = GetDataTable(sSql)

                If rst Is Nothing Then
                    Return False
                Else

                    If rst.Rows.Count = 0 Then
                        Throw New Exception("Unable to find option with external id " & sCustomProperties &
                                            " for custom record " & iVirtuemartCustomID & "")
                    End If

                    ' Builds one multi-row INSERT. For value ids 7 and 9, product 100 and field 55
                    ' it appends (7,100,55),(9,100,55); ID only decides when a separating comma is
                    ' needed.
                    sExecSQL = "INSERT INTO `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix &
                           "virtuemart_product_custom_plg_customsforall` " &
                           "(customsforall_value_id, virtuemart_product_id, customfield_id) VALUES "

                    Dim ID As Integer = 0
                    For Each dr As DataRow In rst.Rows
                        If ID > 0 Then sExecSQL &= ","
                        sExecSQL &= "(" & dr("customsforall_value_id").ToString & "," & clProduct.virtuemart_product_id &
                                "," & iCustomFieldID & ")"

                        ID += 1

                    Next

                    If Not ExecuteSQL(sExecSQL, False) Then
                        blnOK = False
                    End If
                End If
            End If

            Return blnOK

        Catch ex As Exception
            ' The new exception carries ex's message and ex's inner exception, not ex itself.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Builds the body of a SQL IN list from comma-separated text. Each item is trimmed; whole
    ''' integers with an optional leading sign are written bare in invariant culture. Anything else
    ''' is single-quoted, with backslashes doubled and quotes doubled. Example: " 12, -3,ab'c" gives
    ''' 12,-3,'ab''c'. An empty input gives one item, ''.
    ''' </summary>
    Private Shared Function SqlInList(sValues As String) As String
        Dim lstItems As New List(Of String)
        For Each sItem As String In sValues.Split(","c)
            Dim sTrim As String = sItem.Trim()
            Dim lValue As Long
            If Long.TryParse(sTrim, System.Globalization.NumberStyles.AllowLeadingSign,
                             System.Globalization.CultureInfo.InvariantCulture, lValue) Then
                lstItems.Add(lValue.ToString(System.Globalization.CultureInfo.InvariantCulture))
            Else
                lstItems.Add("'" & sTrim.Replace("\", "\\").Replace("'", "''") & "'")
            End If
        Next
        Return String.Join(",", lstItems)
    End Function

    ''' <summary>
    ''' Rebuilds a product's add-on custom fields from option ids looked up in dicAddOnProducts. A
    ''' Nothing dictionary returns True before anything is deleted. Options without a dictionary
    ''' entry, or whose entry has a value id of 0 or less, are skipped but still use up an ordering
    ''' number.
    ''' </summary>
    Protected Function AddProductAddons(iProductID As String, sCustomProperties() As String, dicAddOnProducts As _
           Dictionary(Of Integer, VM2_CustomsforAllValues))
        Try
            Dim blnOK As Boolean = True

            Dim iAddOnID As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.addon_product_field

            Dim clCustomsforallValues As New VM2_CustomsforAllValues
            clCustomsforallValues._ConnectedDatabase = _ConnectedDatabase

            If IsNothing(dicAddOnProducts) Then
                Return True
            End If

            Dim cl_Product As New VM2_Product
            cl_Product._ConnectedDatabase = _ConnectedDatabase
            Dim clVM2CustomFields As New VM2_ProductCustomFields
            clVM2CustomFields._ConnectedDatabase = _ConnectedDatabase

            ' Clears all of this product's add-on rows before the loop writes the current ones.
            clVM2CustomFields.RemoveCustomFieldsForProduct(iProductID, iAddOnID)


            Dim clVM2ProdCCPlgCust As New VM2_ProductCustomPlgCustomsforall
            clVM2ProdCCPlgCust._ConnectedDatabase = _ConnectedDatabase

            Dim iOrdering As Integer = 0
            ' Add the new values
            If sCustomProperties.Count > 0 Then
                Dim lstOptionIDs As New List(Of Integer)
                ' The list is seeded with -1 ahead of the real options. With options "5","8" the
                ' list is -1,5,8 and orderings run 1,2,3, so the first real option gets ordering 2
                ' unless the dictionary also has a -1 entry.
                lstOptionIDs.Add(-1)
                For Each sProp As String In sCustomProperties
                    ' Each option string is converted to Integer here; a non-numeric or empty
                    ' option raises a conversion error that the Catch rewraps.
                    lstOptionIDs.Add(sProp)
                Next
                For Each sOpt As String In lstOptionIDs
                    iOrdering += 1
                    Dim clCustomsValues As VM2_CustomsforAllValues = Nothing
                    If dicAddOnProducts.ContainsKey(sOpt) Then
                        clCustomsValues = dicAddOnProducts.Item(sOpt)
                    End If
                    If Not IsNothing(clCustomsValues) AndAlso clCustomsValues.customsforall_value_id > 0 Then
                        clVM2ProdCCPlgCust = New VM2_ProductCustomPlgCustomsforall()
                        clVM2ProdCCPlgCust._ConnectedDatabase = _ConnectedDatabase

                        ' An existing product/value link is loaded to reuse its customfield_id.
                        ' Otherwise a new link is stored without one, leaving customfield_id at 0.
                        Dim ID As Integer = clVM2ProdCCPlgCust.GetID(iProductID, clCustomsValues.customsforall_value_id)
                        If ID > 0 Then
                            clVM2ProdCCPlgCust.Load(ID, "")
                        Else
                            clVM2ProdCCPlgCust.customsforall_value_id = clCustomsValues.customsforall_value_id
                            clVM2ProdCCPlgCust.virtuemart_product_id = iProductID
                            If Not clVM2ProdCCPlgCust.Store(True, "", False) Then
                                blnOK = False
                            End If
                        End If

                        clVM2CustomFields = New VM2_ProductCustomFields
                        clVM2CustomFields._ConnectedDatabase = _ConnectedDatabase
                        ' Takes the link's customfield_id, which is 0 for a link that has no
                        ' custom-field row yet.
                        clVM2CustomFields.virtuemart_customfield_id = clVM2ProdCCPlgCust.customfield_id
                        clVM2CustomFields.virtuemart_product_id = iProductID
                        clVM2CustomFields.virtuemart_custom_id = iAddOnID
                        clVM2CustomFields.customfield_price = clCustomsValues.price_value
                        clVM2CustomFields.customfield_value = "customfieldsforall"
                        ' external_id is embedded so the stored params carry the add-on's external
                        ' reference alongside the display settings.
                        clVM2CustomFields.customfield_params =
                           "display_type=""button""|" & "external_id=" & clCustomsValues.external_id & "|" &
                           "data_type=""""|" & "is_required=""0""..."
                        ' created_on is only stamped when the link had no field row; modified_on
                        ' is stamped every time.
                        If clVM2ProdCCPlgCust.customfield_id = 0 Then clVM2CustomFields.created_on =
                           clCommon.MYSQLDateTime(Now())
                        clVM2CustomFields.modified_on = clCommon.MYSQLDateTime(Now())
                        clVM2CustomFields.ordering = iOrdering
                        clVM2CustomFields.Store(True, "", False)

                        ' For a link that had no field row, whatever id the stored custom-field
                        ' object now holds is written back onto the link, tying the two rows
                        ' together.
                        If clVM2ProdCCPlgCust.customfield_id = 0 Then
                            clVM2ProdCCPlgCust.customfield_id = clVM2CustomFields.virtuemart_customfield_id
                            If Not clVM2ProdCCPlgCust.Store(True, "", False) Then
                                blnOK = False
                            End If
                        End If
                        clVM2CustomFields = Nothing
                        ' Lets pending window messages run between options during this potentially
                        ' long loop.
                        Application.DoEvents()
                    End If
                Next
            End If

            Return blnOK

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds a product's extended-warranty options, each priced as a percentage of the product's
    ''' RRP. Products whose RRP is below the configured threshold return True and keep their
    ''' existing rows. Option strings are resolved to value ids through getID, and unresolved ones
    ''' are skipped.
    ''' </summary>
    Protected Function AddExtendedWarranty(iProductID As String, sCustomProperties() As String) As Boolean
        Try
            Dim blnOK As Boolean = True

            Dim iCustomID As Integer = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.warranty_field_id

            Dim clCustomsforallValues As New VM2_CustomsforAllValues
            clCustomsforallValues._ConnectedDatabase = _ConnectedDatabase

            ' Warranty percentages are cached per instance in nvcWarrantyItems, keyed "ID:<value
            ' id>" with price_value as the text value. They load on the first call only and stay
            ' cached afterwards. If the query returns Nothing, the cache stays empty and the load
            ' is tried again next call.
            If IsNothing(nvcWarrantyItems) Then
                Dim rst As DataTable =
                    clCustomsforallValues.GetDataRecords("WHERE virtuemart_custom_id = " & iCustomID & "", "", True)
                If Not IsNothing(rst) Then
                    nvcWarrantyItems = New System.Collections.Specialized.NameValueCollection
                    For Each dr As DataRow In rst.Rows
                        nvcWarrantyItems.Add("ID:" & dr("customsforall_value_id").ToString,
                            dr("price_value").ToString)
                    Next
                End If
            End If

            Dim clProduct As New VM2_Product
            clProduct._ConnectedDatabase = _ConnectedDatabase

            Dim dbRRP As Double = clProduct.GetRRPPrice(iProductID)
            Dim dbThreshold As Double = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.warranty_threshold
            ' Existing warranty rows are only deleted when the product qualifies, so a product
            ' under the threshold keeps whatever warranty rows it had.
            If dbRRP >= dbThreshold Then

                'delete all the existing warranty options for the product prior to entering the new ones
                Dim clVM2CustomFields As New VM2_ProductCustomFields
                clVM2CustomFields._ConnectedDatabase = _ConnectedDatabase
                clVM2CustomFields.RemoveCustomFieldsForProduct(iProductID, iCustomID)


                Dim clVM2ProdCCPlgCust As New VM2_ProductCustomPlgCustomsforall
                clVM2ProdCCPlgCust._ConnectedDatabase = _ConnectedDatabase
                Dim iOrdering As Integer = 0
                For Each sOpt As String In sCustomProperties
                    iOrdering += 1
                    ' An option that matches no value id for the warranty definition gives 0 and
                    ' is skipped, though ordering still advances.
                    Dim iCustomValueID As Integer = clCustomsforallValues.getID(iCustomID, sOpt)
                    If iCustomValueID > 0 Then
                        clVM2ProdCCPlgCust = New VM2_ProductCustomPlgCustomsforall
                        clVM2ProdCCPlgCust._ConnectedDatabase = _ConnectedDatabase
                        Dim ID As Integer = clVM2ProdCCPlgCust.GetID(iProductID, iCustomValueID)
                        If ID > 0 Then
                            clVM2ProdCCPlgCust.Load(ID, "")
                        Else
                            clVM2ProdCCPlgCust.customsforall_value_id = iCustomValueID
                            clVM2ProdCCPlgCust.virtuemart_product_id = iProductID
                            If Not clVM2ProdCCPlgCust.Store(True, "", False) Then
                                blnOK = False
                            End If
                        End If

                        Dim dbWarrantiPercent As Double = 0
                        ' A value id missing from the cache leaves the percentage at 0, which
                        ' makes that option's price 0.
                        If Not IsNothing(nvcWarrantyItems) AndAlso Not IsNothing(nvcWarrantyItems.Item("ID:" & iCustomValueID)) Then
                            dbWarrantiPercent = nvcWarrantyItems.Item("ID:" & iCustomValueID)
                        End If

                        ' Worked example: RRP 899 at 10 percent gives 89.9. With a rounding step
                        ' of 5 the next line gives Ceiling(17.98)*5 = 90.
                        Dim dbWarrantyPrice = (dbRRP * dbWarrantiPercent / 100)


                        Dim iRoundTo As Integer = VALRALIA_OPTIONS.Accounting.Netsuite.GetItemOpts.warranty_rounding
                        ' A rounding step of 0 or less leaves the price unrounded; otherwise the
                        ' price is always rounded up to the next multiple.
                        If iRoundTo > 0 Then
                            dbWarrantyPrice = Math.Ceiling(dbWarrantyPrice / iRoundTo) * iRoundTo
                        End If

                        clVM2CustomFields = New VM2_ProductCustomFields
                        clVM2CustomFields._ConnectedDatabase = _ConnectedDatabase
                        ' As in AddProductAddons, a link without a field row supplies 0 here, and
                        ' the id the stored row ends up with is copied back onto the link below.
                        clVM2CustomFields.virtuemart_customfield_id = clVM2ProdCCPlgCust.customfield_id
                        clVM2CustomFields.virtuemart_product_id = iProductID
                        clVM2CustomFields.virtuemart_custom_id = iCustomID
                        clVM2CustomFields.customfield_price = dbWarrantyPrice
                        clVM2CustomFields.customfield_value = "customfieldsforall"
                        clVM2CustomFields.customfield_params =
                           "display_type=""button""|" & "data_type=""""|" & "is_required=""0""..."
                        If clVM2ProdCCPlgCust.customfield_id = 0 Then clVM2CustomFields.created_on =
                           clCommon.MYSQLDateTime(Now())
                        clVM2CustomFields.modified_on = clCommon.MYSQLDateTime(Now())
                        clVM2CustomFields.ordering = iOrdering
                        clVM2CustomFields.Store(True, "", False)

                        If clVM2ProdCCPlgCust.customfield_id = 0 Then
                            clVM2ProdCCPlgCust.customfield_id = clVM2CustomFields.virtuemart_customfield_id
                            If Not clVM2ProdCCPlgCust.Store(True, "", False) Then blnOK = False
                        End If
                        clVM2CustomFields = Nothing

                        Application.DoEvents()
                    End If
                Next

            Else
                Return True
            End If

            Return blnOK

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Replaces a product's related-product rows. Each option is an external product id that is
    ''' resolved to an internal product id and stored as the row's value. Existing rows for the
    ''' custom ID are always deleted. If no option resolves, the method returns True with the
    ''' product left with no related rows. The custom ID comes from clCommon.GetReg, which can
    ''' differ from the ID 1 that SaveCustomFieldsForAll dispatches on.
    ''' </summary>
    Protected Function AddRelatedProducts(iProductID As String, sCustomProperties() As String) As Boolean
        Try
            Dim blnOK As Boolean = True

            Dim iCustomID As Integer = clCommon.GetReg("Card", "related_product_custom_id", 1)

            Dim clProduct As New VM2_Product
            clProduct._ConnectedDatabase = _ConnectedDatabase
            Dim vArrProducts As Integer() = Nothing
            For Each sOption As String In sCustomProperties
                ' Options are kept when Val is above 0, so "0" and "abc" are dropped. "12x" passes
                ' with Val 12, but the whole text "12x" is what gets looked up.
                If Val(sOption) > 0 Then
                    clCommon.AddToArray(vArrProducts,
                               clProduct.GetIDByField(sOption, "external_id"))
                End If
            Next

            Dim clVM2CustomFields As New VM2_ProductCustomFields
            clVM2CustomFields._ConnectedDatabase = _ConnectedDatabase
            clVM2CustomFields.RemoveCustomFieldsForProduct(iProductID, iCustomID)
            If Not IsNothing(vArrProducts) Then
                For Each iRelatedProdID As Integer In vArrProducts
                    ' Ids of 0 or less are skipped here.
                    If iRelatedProdID > 0 Then
                        clVM2CustomFields = New VM2_ProductCustomFields
                        clVM2CustomFields._ConnectedDatabase = _ConnectedDatabase
                        clVM2CustomFields.virtuemart_product_id = iProductID
                        clVM2CustomFields.virtuemart_custom_id = iCustomID
                        ' The related product's internal id is stored as the row's value text.
                        ' These rows are published as 1, while the parent row made in
                        ' SaveCustomFieldsForAll is stored with 0.
                        clVM2CustomFields.customfield_value = iRelatedProdID
                        clVM2CustomFields.published = 1
                        If Not clVM2CustomFields.Store(False, "", False) Then
                            blnOK = False
                        End If
                    End If
                    Application.DoEvents()
                Next
            Else
                Return True
            End If

            Return blnOK

        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every custom-field row for one product and custom definition. It returns
    ''' ExecuteSQL's result, or False if building or running the statement throws.
    ''' </summary>
    Public Function RemoveCustomFieldsForProduct(iProductID As Integer,
                                                 ivirtuemart_custom_id As Integer) As Boolean

        Try
            Dim sSQL As String = "DELETE FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.
                                     table_prefix &
                                 "virtuemart_product_customfields WHERE virtuemart_product_id = " & iProductID &
                                 " AND virtuemart_custom_id = " & ivirtuemart_custom_id & ";"
            Return ExecuteSQL(sSQL, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

    '----------End Custom Code--------------------------------------------

End Class


''' <summary>
''' Record class for the prefixed virtuemart_manufacturer_medias table, which links manufacturers to
''' media items with an ordering.
''' </summary>
Public Class VM2_ManufacturerMedias
    Inherits vmTable

    Private _id As String
    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property

    Private _virtuemart_manufacturer_id As String
    Public Property virtuemart_manufacturer_id() As String
        Get
            Return _virtuemart_manufacturer_id
        End Get
        Set(ByVal value As String)
            _virtuemart_manufacturer_id = value
        End Set
    End Property

    Private _virtuemart_media_id As String
    Public Property virtuemart_media_id() As String
        Get
            Return _virtuemart_media_id
        End Get
        Set(ByVal value As String)
            _virtuemart_media_id = value
        End Set
    End Property

    Private _ordering As Integer
    ''' <summary>
    ''' _ordering is an Integer behind a String property. Reading converts it to text, and setting a
    ''' non-numeric string raises a conversion error.
    ''' </summary>
    Public Property ordering() As String
        Get
            Return _ordering
        End Get
        Set(ByVal value As String)
            _ordering = value
        End Set
    End Property

    ''' <summary>
    ''' The optional table names only reach the base constructor. _INPUT_TABLE and _OUTPUT_TABLE are
    ''' then reset to the fixed prefixed manufacturer_medias name.
    ''' </summary>
    Public Sub New(Optional ByVal sInputTable As String = "virtuemart_manufacturer_medias",
                   Optional ByVal sIndexField As String = "id",
                   Optional ByVal sOutputTable As String = "virtuemart_manufacturer_medias")

        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sInputTable,
                   sIndexField,
                   VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sOutputTable)
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "manufacturer_medias"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "id"
        _TRANSLATION_FIELDS = ""
        'Src:Dest  -- _SRC tables are imported in the order that they are displayed in whichever grid they are viewed
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")

        _INDEX_FIELD = "id"
        _NAME_FIELD = "virtuemart_manufacturer_id"
        _IN_MYOB_FIELD_NAME = ""
    End Sub


    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub

    ''' <summary>
    ''' Returns every media link, or only those of one manufacturer. The id is compared as a quoted
    ''' string with backslashes and quotes doubled, and the default ordering groups rows by
    ''' manufacturer and then media. Example: GetRecords("3") gives SELECT * FROM &lt;table&gt;
    ''' WHERE virtuemart_manufacturer_id = '3' ORDER BY virtuemart_manufacturer_id,
    ''' virtuemart_media_id;
    ''' </summary>
    Public Overrides Function GetRecords(Optional dManufacturerID As String = "", Optional ByVal Ordering As String = "",
                                         Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

        'Default to Order By ID 
        If Ordering = "" Then Ordering = "ORDER BY virtuemart_manufacturer_id, virtuemart_media_id"

        Dim sWhere As String = ""
        If dManufacturerID <> "" Then sWhere = "WHERE virtuemart_manufacturer_id = '" & dManufacturerID.Replace("\", "\\").Replace("'", "''") & "' "

        Dim sFrom As String = _INPUT_TABLE
        ' With MakeSafe the table name goes through SafeName, and without it the raw name is used.
        If MakeSafe Then sFrom = SafeName(_INPUT_TABLE)

        Dim sSQL As String = "SELECT * FROM " & sFrom & " " & sWhere & " " & Ordering & ";"

        Return GetRecordset(sSQL, "")
    End Function


    ''' <summary>
    ''' Returns the link row id for a manufacturer and media pair. No matching row, a Nothing table
    ''' and an exception all give 0: Return Nothing in an Integer function yields 0, and falling off
    ''' the end returns the default 0.
    ''' </summary>
    Public Function GetID(ByVal iManufacturerID As Integer, ByVal iMediaId As Integer) As Integer
        Try
            Dim sSQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id" &
                       " FROM " & SafeName(_INPUT_TABLE) &
                       " WHERE virtuemart_manufacturer_id = " & iManufacturerID.ToString & " " &
                       " AND virtuemart_media_id = " & iMediaId.ToString & " "

            Dim rst As DataTable = GetDataTable(sSQL)


            If Not IsNothing(rst) Then
                If rst.Rows.Count > 0 Then
                    ' When several rows match, the first one returned is used.
                    Return rst.Rows(0)("id")
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
