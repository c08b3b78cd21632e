''' <summary>
''' Reads and writes one product row of the prefixed virtuemart_products table, together with its
''' English translation row, through the fields inherited from VMProduct. It also runs table-wide
''' SQL for specials, publishing, availability dates, media links and slugs on the shared
''' _ConnectedDatabase. Load fills the object from the product row joined to its translation. Store
''' writes the product row first and then hands the text fields to the nested VM2_Products_EN_GB, so
''' the translation is keyed by the product id. FinalizeSpecials only sees the has_discount flags
''' left by ResetSpecials and SetSpecials, so those three run in that order. The published integer
''' and the Y/N product_publish string are kept in step by the product_publish property.
''' </summary>
Public Class VM2_Product
    Inherits VMProduct

    Protected _product_mpn As String
    Protected _slug As String
    Protected _low_stock_notification As Integer
    Protected _product_discontinued As Integer
    Protected _product_params As String
    Protected _hits As Integer
    Protected _intnotes As String
    Protected _metadesc As String
    Protected _metakey As String
    Protected _metarobot As String
    Protected _metaauthor As String
    Protected _layout As String
    ''' <summary>
    ''' Holds 1 or 0 when written through product_publish, but its getter counts any value above 0
    ''' as published.
    ''' </summary>
    Protected _published As Integer
    ''' <summary>
    ''' These has_ integers are carried as loaded from and stored to the columns of the same name;
    ''' nothing in this class sets them.
    ''' </summary>
    Protected _has_categories As Integer
    Protected _has_manufacturers As Integer
    Protected _has_medias As Integer
    Protected _has_prices As Integer
    Protected _has_shoppergroups As Integer
    ''' <summary>
    ''' c_date reads this with .Value, so reading c_date while it holds no date raises an
    ''' InvalidOperationException.
    ''' </summary>
    Protected _created_on As Nullable(Of Date)
    Protected _created_by As Integer
    Protected _modified_on As Nullable(Of Date)
    Protected _modified_by As Integer
    Protected _locked_on As Nullable(Of Date)
    Protected _locked_by As Integer
    ''' <summary>
    ''' Matched by setETAs against the keys of its dictionary to choose which rows get a new
    ''' availability date.
    ''' </summary>
    Protected _external_id As Integer
    ''' <summary>
    ''' The table column of this name is set to 0 by ResetSpecials and to 1 by SetSpecials; this
    ''' field only holds a loaded or assigned value.
    ''' </summary>
    Protected _has_discount As Integer

    ''' <summary>
    ''' Exposes the inherited _product_id under the table's column name, so Load and Store can reach
    ''' the base key by column name.
    ''' </summary>
    Public Property virtuemart_product_id() As Integer
        Get
            Return _product_id
        End Get
        Set(ByVal value As Integer)
            _product_id = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the inherited _vendor_id under the table's column name.
    ''' </summary>
    Public Property virtuemart_vendor_id() As Integer
        Get
            Return _vendor_id
        End Get
        Set(ByVal value As Integer)
            _vendor_id = value
        End Set
    End Property

    Public Property product_mpn() As String
        Get
            Return _product_mpn
        End Get
        Set(ByVal value As String)
            _product_mpn = value
        End Set
    End Property

    Public Property slug() As String
        Get
            Return _slug
        End Get
        Set(ByVal value As String)
            _slug = value
        End Set
    End Property

    Public Property low_stock_notification() As Integer
        Get
            Return _low_stock_notification
        End Get
        Set(ByVal value As Integer)
            _low_stock_notification = value
        End Set
    End Property

    Public Property product_discontinued() As Integer
        Get
            Return _product_discontinued
        End Get
        Set(ByVal value As Integer)
            _product_discontinued = value
        End Set
    End Property

    Public Property product_params() As String
        Get
            Return _product_params
        End Get
        Set(ByVal value As String)
            _product_params = value
        End Set
    End Property

    Public Property hits() As Integer
        Get
            Return _hits
        End Get
        Set(ByVal value As Integer)
            _hits = value
        End Set
    End Property

    Public Property intnotes() As String
        Get
            Return _intnotes
        End Get
        Set(ByVal value As String)
            _intnotes = value
        End Set
    End Property

    Public Property metadesc() As String
        Get
            Return _metadesc
        End Get
        Set(ByVal value As String)
            _metadesc = value
        End Set
    End Property

    Public Property metakey() As String
        Get
            Return _metakey
        End Get
        Set(ByVal value As String)
            _metakey = value
        End Set
    End Property

    Public Property metarobot() As String
        Get
            Return _metarobot
        End Get
        Set(ByVal value As String)
            _metarobot = value
        End Set
    End Property

    Public Property metaauthor() As String
        Get
            Return _metaauthor
        End Get
        Set(ByVal value As String)
            _metaauthor = value
        End Set
    End Property

    Public Property layout() As String
        Get
            Return _layout
        End Get
        Set(ByVal value As String)
            _layout = value
        End Set
    End Property

    Public Property published() As Integer
        Get
            Return _published
        End Get
        Set(ByVal value As Integer)
            _published = value
        End Set
    End Property

    Public Property has_categories() As Integer
        Get
            Return _has_categories
        End Get
        Set(ByVal value As Integer)
            _has_categories = value
        End Set
    End Property

    Public Property has_manufacturers() As Integer
        Get
            Return _has_manufacturers
        End Get
        Set(ByVal value As Integer)
            _has_manufacturers = value
        End Set
    End Property

    Public Property has_medias() As Integer
        Get
            Return _has_medias
        End Get
        Set(ByVal value As Integer)
            _has_medias = value
        End Set
    End Property

    Public Property has_prices() As Integer
        Get
            Return _has_prices
        End Get
        Set(ByVal value As Integer)
            _has_prices = value
        End Set
    End Property

    Public Property has_shoppergroups() As Integer
        Get
            Return _has_shoppergroups
        End Get
        Set(ByVal value As Integer)
            _has_shoppergroups = value
        End Set
    End Property

    Public Property created_on() As Nullable(Of Date)
        Get
            Return _created_on
        End Get
        Set(ByVal value As Nullable(Of Date))
            _created_on = value
        End Set
    End Property

    Public Property created_by() As Integer
        Get
            Return _created_by
        End Get
        Set(ByVal value As Integer)
            _created_by = value
        End Set
    End Property

    Public Property modified_on() As Nullable(Of Date)
        Get
            Return _modified_on
        End Get
        Set(ByVal value As Nullable(Of Date))
            _modified_on = value
        End Set
    End Property

    Public Property modified_by() As Integer
        Get
            Return _modified_by
        End Get
        Set(ByVal value As Integer)
            _modified_by = value
        End Set
    End Property

    Public Property locked_on() As Nullable(Of Date)
        Get
            Return _locked_on
        End Get
        Set(ByVal value As Nullable(Of Date))
            _locked_on = value
        End Set
    End Property

    Public Property locked_by() As Integer
        Get
            Return _locked_by
        End Get
        Set(ByVal value As Integer)
            _locked_by = value
        End Set
    End Property

    ''' <summary>
    ''' Presents created_on as a Unix-time string; the setter parses with CLng, so text that is not
    ''' a whole number raises an exception.
    ''' </summary>
    Public Overrides Property c_date As String
        Get
            Return clCommon.ToUnixTime(_created_on.Value)
        End Get
        Set(value As String)
            _created_on = clCommon.FromUnixTime(CLng(value))
        End Set
    End Property

    Public Overrides Property mdate As String
        Get
            ' Returns _row_version rather than _mdate; after a set the two hold the same string.
            Return _row_version
        End Get
        Set(value As String)
            _mdate = value
            _row_version = value
        End Set
    End Property


    Public Overrides Property product_publish As String
        Get
            ' Derives the flag from _published on every read and caches it in _product_publish, so
            ' published = 2 also reads as "Y".
            If _published > 0 Then
                ' Product is Published - Return Y for published. 
                _product_publish = "Y"
                Return "Y"
            Else
                _product_publish = "N"
                Return "N"
            End If
        End Get
        Set(value As String)
            Try
                'Catch VirtueMart Publishing
                If value.ToUpper.Trim = "Y" Then
                    _published = 1
                    _product_publish = "Y"
                Else
                    _published = 0
                    _product_publish = "N"
                End If
            Catch ex As Exception
                ' A Nothing value makes ToUpper throw, which lands here and leaves the product
                ' unpublished.
                _published = 0
                _product_publish = "N"
            End Try
        End Set
    End Property

    Public Property external_id() As Integer
        Get
            Return _external_id
        End Get
        Set(ByVal value As Integer)
            _external_id = value
        End Set
    End Property

    Public Property has_discount() As Integer
        Get
            Return _has_discount
        End Get
        Set(ByVal value As Integer)
            _has_discount = value
        End Set
    End Property

    Sub New()

        ' Hands the unprefixed table name to the base class; the prefix is carried separately in
        ' _JOOMLA_HEADER below.
        MyBase.New("virtuemart_products", "virtuemart_product_id", "virtuemart_products")

        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "products"

        ' Writes go to the same table that reads come from, so the UPDATE statements in this class
        ' hit the product table.
        _OUTPUT_TABLE = _INPUT_TABLE
        _TRANSLATION_FIELDS = ""
        ' Each mapping list holds a single empty string rather than being empty.
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")

        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")

        _INDEX_FIELD = "virtuemart_product_id"
        ' The record's name is taken from product_sku, which is also the key ActivateProducts
        ' matches on.
        _NAME_FIELD = "product_sku"
        _IN_MYOB_FIELD_NAME = ""


    End Sub

    ''' <summary>
    '''   Resets all of the specials flags in the table back to zero ready to enable specials on those lines thet should have specials
    ''' </summary>
    Public Overrides Function ResetSpecials(Optional bolToBeFixed As Boolean = False, Optional iProductID As Integer = 0) As Boolean
        Try
            Dim strSQL As String
            ' An id of 0 or below clears the flag on every product; a positive id limits the
            ' update to that one row.
            If iProductID > 0 Then
                strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET has_discount = 0 WHERE virtuemart_product_id = " & iProductID & ";"
            Else
                strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET has_discount = 0;"
            End If

            ' Any exception while building or running the statement is reported as False rather
            ' than thrown.
            Return _ConnectedDatabase.ExecuteSQL(strSQL, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''   Set the Special Flags for the Listed products
    ''' </summary>
    ''' <param name="bolToBeFixed"></param>
    ''' <param name="nvcProductsOnSpecial">IDs of the products to add to the the special For Example -- select ID as Product_ID from Product 
    '''   where ( Now() Between special_price_from AND special_price_to ) or ( Now() between special_price_from and ( special_price_from is null )) or
    '''   (Now() &lt; special_price_to AND ( special_price_from is null ) ) </param>
    ''' <returns></returns>
    Public Overrides Function SetSpecials(Optional bolToBeFixed As Boolean = False, Optional nvcProductsOnSpecial As Collections.Specialized.NameValueCollection = Nothing) As Boolean
        Try
            Dim strSQL As String
            Dim ProductIDs As String

            ProductIDs = ""

            ' Only the keys are used and the values are ignored; keys "12" and "15" give "12,15"
            ' and so "IN (12,15)".
            For Each varKey In nvcProductsOnSpecial.Keys
                If ProductIDs = "" Then
                    ProductIDs = varKey.ToString
                Else
                    ProductIDs &= "," & varKey.ToString
                End If
            Next

            ' An empty collection builds no statement and falls through to return True with
            ' nothing changed.
            If ProductIDs.Trim <> "" Then
                strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET has_discount = 1 WHERE virtuemart_product_id IN (" & ProductIDs & ");"

                'Enable specials category on products which need it 
                Return _ConnectedDatabase.ExecuteSQL(strSQL, False)
            End If
            Return True

        Catch ex As Exception
            ' The rethrown exception keeps the message but carries the original's inner exception,
            ' not the original itself.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    '''   Resets the category specials and added requires specials categories from the products table
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function FinalizeSpecials() As Boolean
        Try
            Dim strSQL As String
            Dim ProductTable As DataTable
            'Set the special category on products listed in the product table and which MYOB is showing as 
            'having specials or discounts. 
            strSQL = "SELECT virtuemart_product_id FROM " & SafeName(_INPUT_TABLE) & " WHERE has_discount = 1;"
            ' The query uses _INPUT_TABLE, which the constructor made the same table that
            ' SetSpecials updated.
            ProductTable = GetDataTable(strSQL)

            ' Builds a comma list such as "3,8"; with no flagged rows it stays empty, and Split
            ' below yields a one-element array holding an empty string.
            Dim SpecialProducts As String = ""
            For Each dr As DataRow In ProductTable.Rows
                If SpecialProducts = "" Then
                    SpecialProducts = dr.Item("virtuemart_product_id")
                Else
                    SpecialProducts &= "," & dr.Item("virtuemart_product_id")
                End If
            Next
            Dim categOBJ As VM2_Category = New VM2_Category
            categOBJ._ConnectedDatabase = _ConnectedDatabase
            ' The category object shares this connection, so its work runs against the same
            ' database.
            Return categOBJ.RemoveOldSpecialCategories(SpecialProducts.Split(","c))
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Overrides Function DeactivateProducts() As Boolean
        ' Returns True and does nothing; unpublishing happens in the first step of
        ' ActivateProducts.
        Return True
    End Function

    ''' <summary>
    ''' ProductIDs goes verbatim into "IN (...)" against product_sku, so it is expected to be a
    ''' ready SQL list such as 'A1','B2'.
    ''' </summary>
    Public Overrides Function ActivateProducts(ByVal ProductIDs As String) As Boolean
        Try
            Dim strSQL As String

            'Step 1 Make everything else not for sale 
            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET published = '0' WHERE product_sku IS NULL OR product_sku NOT IN (" & ProductIDs & ");"
            ' Products with no SKU are unpublished as well, since NOT IN alone would not match a
            ' NULL product_sku.
            If Not _ConnectedDatabase.ExecuteSQL(strSQL, False) Then Return False

            'Step 2 Make the list on sale
            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET published = '1' WHERE product_sku IN (" & ProductIDs & ");"
            ' If this second step fails, the other products are already unpublished while the
            ' listed ones keep their earlier state.
            If Not _ConnectedDatabase.ExecuteSQL(strSQL, False) Then Return False

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

        Dim strSQL As String
        Dim str_Input_Table As String

        'Ensure that there is an ordering put on the results
        Try
            ' Without an explicit ordering, rows come back sorted by virtuemart_product_id.
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "

            str_Input_Table = _INPUT_TABLE
            If MakeSafe Then str_Input_Table = SafeName(_INPUT_TABLE)

            ' strCriteria must carry its own WHERE keyword; mdate and cdate come back as Unix
            ' seconds, and full_mdate keeps the raw modified_on value.
            strSQL = "SELECT *, unix_timestamp( modified_on ) AS mdate, unix_timestamp( created_on ) AS cdate, modified_on AS full_mdate FROM " & str_Input_Table & " " & strCriteria & " " & Ordering & ";"
            Return GetRecordset(strSQL, "")
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
        Try

            Dim bolResult As Boolean = False

            '******* STEP 1: Store the Product ********************************************************
            Dim ENTrans As New VM2_Products_EN_GB
            ENTrans._ConnectedDatabase = _ConnectedDatabase

            ' Only fields that hold text are copied, so a Nothing here leaves the translation's
            ' value unset rather than blanking it.
            If Not IsNothing(product_name) Then
                ENTrans.product_name = product_name
            End If
            If Not IsNothing(product_s_desc) Then
                ENTrans.product_s_desc = product_s_desc
            End If
            If Not IsNothing(product_desc) Then
                ENTrans.product_desc = product_desc
            End If
            If Not IsNothing(metadesc) Then
                ENTrans.metadesc = metadesc
            End If
            If Not IsNothing(metakey) Then
                ENTrans.metakey = metakey
            End If
            If Not IsNothing(slug) Then
                ENTrans.slug = slug
            End If
            ' Without a slug the lower-cased SKU is used, so "AB-12" gives "ab-12"; a Nothing SKU
            ' throws here before anything is stored.
            If IsNothing(ENTrans.slug) Then
                ENTrans.slug = product_sku.ToLower
            End If

            ' The product row is written first so the translation below can use the product's id.
            bolResult = MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)

            If bolResult Then

                ' A missing or blank product name ends the save after the product row, with True
                ' and no translation written.
                If IsNothing(ENTrans.product_name) Then
                    Return True
                Else
                    If ENTrans.product_name.Trim.Length = 0 Then
                        Return True
                    End If
                End If

                ' If a translation row already exists for this id, its key is set so the Store
                ' below updates that row.
                If Not ENTrans.GetRecords(" WHERE " & SafeName(_INDEX_FIELD) & " = " & virtuemart_product_id & " ", "", True).EOF Then
                    ENTrans.virtuemart_product_id = virtuemart_product_id
                End If

                'Store the translations now 
                bolResult = ENTrans.Store(True, "", False)

                'Fix the change to a new primary key in the translation table 
                If bolResult Then
                    ' A translation stored under a different key is re-keyed to the product's id,
                    ' but only when the MYOB19 accounting option object exists.
                    If Not IsNothing(VALRALIA_OPTIONS.Accounting.MYOB19) Then
                        If ENTrans.virtuemart_product_id <> virtuemart_product_id Then
                            bolResult = ENTrans.ChangePrimaryKey(virtuemart_product_id)
                        End If
                    End If
                End If
            End If

            ENTrans = Nothing 'Clear the translation record from memory 

            Return bolResult

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

    End Function

    Public Function setETAs(dETADates As Dictionary(Of Integer, Date)) As Boolean
        Try
            Dim strSQL As String
            ' An empty dictionary returns True without running any SQL.
            If dETADates.Count = 0 Then Return True

            ' Builds one UPDATE whose CASE on external_id picks each row's date, e.g. {7: date}
            ' adds "WHEN 7 THEN '<date>'".
            strSQL = "UPDATE " & _OUTPUT_TABLE & " SET product_available_date = (CASE external_id "
            For Each ldeta In dETADates
                strSQL &= " WHEN " & ldeta.Key & " THEN '" & clCommon.MYSQLDate(ldeta.Value) & "' "
            Next
            ' Rows whose external_id is not a key keep their current date through the ELSE branch.
            strSQL &= "ELSE product_available_date END);"

            Return ExecuteSQL(strSQL, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Function ChangePrimaryKey(ByVal strNewValue As String) As Boolean
        Dim ENTransTable As New VM2_Products_EN_GB
        ENTransTable._ConnectedDatabase = _ConnectedDatabase
        Dim bolResult As Boolean
        ' A value that is not numeric returns False with nothing changed.
        If IsNumeric(strNewValue) Then
            ' The translation row is re-keyed first, and the product row only if that succeeds, so
            ' a failure at either step returns False.
            If ENTransTable.Load(virtuemart_product_id, Nothing) Then
                If ENTransTable.ChangePrimaryKey(strNewValue) Then
                    bolResult = MyBase.ChangePrimaryKey(strNewValue)
                End If
            End If
        End If
        Return bolResult
    End Function

    ''' <summary>
    '''   Load the Table Record using the index value provided 
    ''' </summary>
    ''' <param name="strIndex">Value To Locate the record by</param>
    ''' <param name="ExtraParams">Not Used</param>
    ''' <returns>True if the record has been retrieved </returns>
    Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams() As String = Nothing) As Boolean
        Try
            Dim strSQL As String
            Dim TransDT As DataTable
            Dim CurrentProperty As System.Reflection.PropertyInfo

            'Initialise the values within the structure to ensure all values are initialised to assist with replace functions
            For Each CurrentProperty In Me.GetType.GetProperties
                ' Every public property not starting with "_" is set to Nothing first, so values
                ' from an earlier record don't carry over; properties that refuse the value are
                ' skipped.
                If Left(CurrentProperty.Name, 1) <> "_" Then
                    Try
                        CallByName(Me, CurrentProperty.Name, CallType.Set, New Object() {Nothing})
                    Catch ex As Exception

                    End Try
                End If
            Next

            '************************************************************************************************************************************************
            'VM2.2 Specific Changed Between Versions Spurious release
            '************************************************************************************************************************************************
            ' In VirtueMart 2.2 current release - Product translation table includes a slug field - Which requires a "slug" to be specified 

            strSQL = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & SafeName(_INPUT_TABLE) & " AS MainTable " _
                   & " LEFT JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products_en_gb AS SubTable ON MainTable." & SafeName(_INDEX_FIELD) & " = SubTable." & SafeName(_INDEX_FIELD) & " " _
                   & " WHERE MainTable." & SafeName(_INDEX_FIELD) & " = '" & Replace(Replace(strIndex, "\", "\\"), "'", "''") & "';"

            ' strIndex has backslashes and single quotes doubled before it is quoted, so O'Neil is
            ' searched as 'O''Neil'.
            TransDT = GetDataTable(strSQL) 'Load Using index Value

            ' With no matching row the cleared values stay and the method still returns True.
            If TransDT.Rows.Count > 0 Then

                '************************************************************************************************************************************************
                'VM2.2 Specific Changed Between Versions Spurious release
                '************************************************************************************************************************************************
                ' In VirtueMart 2.2 current release - Product translation table includes a slug field - Which requires a "slug" to be specified 
                'Slug has now been added to the query above so it is here and does not need to be loaded. 

                For Each dc As DataColumn In TransDT.Columns
                    Try
                        'Try to convert to a number if string returns fine then set to string 
                        Select Case dc.DataType.Name
                            ' DataType.Name gives CLR names such as Int32, so Int32 columns take
                            ' the string branch; only Boolean, UInt32 and UInt16 values are passed
                            ' unconverted.
                            Case "Boolean", "Integer", "UInt32", "UInt16"
                                CallByName(Me, dc.ColumnName, CallType.Set, (TransDT.Rows(0).Item(dc.ColumnName)))
                            Case Else
                                ' Columns with no matching property throw and are skipped; a
                                ' database NULL becomes an empty string through ToString.
                                CallByName(Me, dc.ColumnName, CallType.Set, (TransDT.Rows(0).Item(dc.ColumnName)).ToString)
                        End Select

                    Catch ex As Exception
                        'Do nothing
                    End Try
                Next
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String
        Dim strSQL As String

        'Ensure that there is an ordering put on the results
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
        ' Builds the same statement as GetRecords without the Unix-time columns, and returns the
        ' text instead of running it.
        If MakeSafe Then
            strSQL = "SELECT *, modified_on AS full_mdate FROM " & SafeName(_INPUT_TABLE) & " " & strCriteria & " " & Ordering & ";"
        Else
            strSQL = "SELECT *, modified_on AS full_mdate FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"
        End If

        Return strSQL
    End Function

    Public Overridable Function CreateMediaLink(sSKU As String) As Boolean


        Try

            'Get the Web image path 
            Dim sFileLocation As String
            Dim MediaID As Integer
            Dim bolResult As Boolean


            'Get File Location From the Options 
            sFileLocation = CType(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt, UnifiedShoppingCarts.RegOptions.ShoppingCartOptions.ShoppingCartOptionsItems).web_image_path
            ' A leading slash is dropped and a trailing one added, so "/images/" becomes "images/"
            ' and "images" becomes "images/".
            If Left(sFileLocation, 1) = "/" Then sFileLocation = Right(sFileLocation, sFileLocation.Length - 1)
            If Right(sFileLocation, 1) <> "/" Then sFileLocation = sFileLocation & "/"

            '************************************************* 
            'Prepare to remove all other linked medias 
            '************************************************* 
            Dim linked_media As New VM2_medias
            linked_media._ConnectedDatabase = _ConnectedDatabase
            ' Every existing media link of the product is removed before the new one is made, so
            ' the product keeps only this image.
            linked_media.RemoveProductMedias(_product_id)

            '************************************************* 
            'Obtain or create the media ID 
            '************************************************* 
            MediaID = linked_media.GetMediaID(sFileLocation & sSKU)

            If MediaID = 0 Then

                'Insert In the link into the media table 
                With linked_media
                    ' A new media row gets vendor 1 and JPEG type, with SKU "ab12" under "images/"
                    ' giving "images/AB12.jpg" and thumbnail "images/resized/AB12_r.jpg".
                    .virtuemart_vendor_id = 1
                    .file_title = sSKU.ToUpper & "_product"
                    .file_mimetype = "image/jpeg"
                    .file_type = "product"
                    .created_on = Now
                    .file_url = sFileLocation & sSKU.ToUpper & ".jpg"
                    .file_url_thumb = sFileLocation & "resized/" & sSKU.ToUpper & "_r.jpg"
                    .published = 1

                    bolResult = .Store(False, "", False)
                End With


                If Not bolResult Then Return False


                ' The new media id is read back from the object after Store has written it.
                MediaID = linked_media.virtuemart_media_id
            End If

            '************************************************* 
            'Create Media Reference to product 
            '************************************************* 

            If MediaID > 0 Then

                Dim linked_product As New VM2_ProductMedias("virtuemart_product_medias", "id", "virtuemart_product_medias")
                linked_product._ConnectedDatabase = _ConnectedDatabase

                ' The id of any existing link between this product and media is looked up and
                ' loaded, so the Store below updates it rather than adding a second link.
                Dim strSql As String = linked_product.GetID(_product_id, MediaID)
                linked_product.Load(strSql, "")

                With linked_product
                    .virtuemart_product_id = _product_id
                    .virtuemart_media_id = MediaID
                    ' An ordering of 0 or below is raised to 1.
                    If .ordering < 1 Then .ordering = 1
                    bolResult = .Store(True, "", False)
                End With

                Return bolResult
            Else
                ' Reached when no media id could be found or created.
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try


    End Function

    Public Function GetRRPPrice(iVirtuemartProductID As Integer) As Double

        Try
            Dim strSQL As String
            Dim dtPrice As DataTable
            strSQL = "SELECT MAX(product_price) as highest_price FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_prices AS Price " _
                & "WHERE virtuemart_product_id = " & iVirtuemartProductID & ";"
            ' MAX over no price rows still returns one row holding NULL; converting that to Double
            ' throws, and the catch returns 0.
            dtPrice = GetDataTable(strSQL)

            If dtPrice.Rows.Count > 0 Then
                GetRRPPrice = dtPrice.Rows(0)("highest_price")
            Else
                GetRRPPrice = 0
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    Public Function getProductsWithInvalidSlugs() As DataTable
        Try
            Dim sql As String
            ' The inner join leaves out products without a translation row, and only an
            ' empty-string slug matches, not a NULL one.
            sql = "SELECT p.virtuemart_product_id, product_sku FROM " & _INPUT_TABLE & " AS p " _
                & " JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products_en_gb AS e" _
                & " on p.virtuemart_product_id = e.virtuemart_product_id " _
                & " WHERE e.slug = '';"

            Return GetDataTable(sql)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fix the products slug using the product's sku
    ''' </summary>
    ''' <param name="iProductID"></param>
    ''' <returns></returns>
    Public Function FixProductSlug(iProductID As Integer, sProductSku As String) As Boolean
        Try
            Dim linkCode As Boolean = True
            ' The slug is the SKU passed through CleanURL and then clCommon.MYSQLText before it is
            ' quoted into SQL.
            Dim sluggy As String = clCommon.MYSQLText(CleanURL(sProductSku.ToString))


            'ensure that this is a unique slug 
            Dim sql As String
            sql = "SELECT virtuemart_product_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products_en_gb AS e " _
                & " WHERE slug = '" & sluggy & "';"

            ' If any translation already uses this slug, the method returns False and changes
            ' nothing.
            If GetDataTable(sql).Rows.Count > 0 Then Return False


            sql = "UPDATE " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products_en_gb" _
                & " SET slug = '" & sluggy & "' " _
                & " WHERE virtuemart_product_id = " & iProductID & " AND slug = '';"

            ' Only a translation whose slug is empty is updated, so an existing slug is never
            ' overwritten here.
            linkCode = ExecuteSQL(sql, False)

            If linkCode Then
                'Now Delete the line in the sh404sef urls table 
                sql = "DELETE FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "sh404sef_urls WHERE `newurl` like '%virtuemart_product_id=" & iProductID & "%' "
                ' Removes stored sh404sef_urls rows whose newurl contains
                ' "virtuemart_product_id=<id>".
                linkCode = ExecuteSQL(sql, False)
            End If

            Return linkCode
        Catch ex As Exception
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Wraps the prefixed virtuemart_products_en_gb table with the translated text fields that
    ''' Store and ChangePrimaryKey of the outer class write through it.
    ''' </summary>
    Protected Class VM2_Products_EN_GB
        Inherits RalleBex.Tables.vmTable

        ''' <summary>
        ''' The key is held as a String, and the outer Store compares it with the product's Integer
        ''' id.
        ''' </summary>
        Private _virtuemart_product_id As String
        Private _product_name As String
        Private _product_s_desc As String
        Private _product_desc As String
        Private _metadesc As String
        Private _metakey As String
        Private _slug As String

        Public Property virtuemart_product_id() As String
            Get
                Return _virtuemart_product_id
            End Get
            Set(ByVal value As String)
                _virtuemart_product_id = value
            End Set
        End Property

        Public Property product_name() As String
            Get
                Return _product_name
            End Get
            Set(ByVal value As String)
                _product_name = value
            End Set
        End Property

        Public Property product_s_desc() As String
            Get
                Return _product_s_desc
            End Get
            Set(ByVal value As String)
                _product_s_desc = value
            End Set
        End Property

        Public Property product_desc() As String
            Get
                Return _product_desc
            End Get
            Set(ByVal value As String)
                _product_desc = value
            End Set
        End Property

        Public Property metadesc() As String
            Get
                Return _metadesc
            End Get
            Set(ByVal value As String)
                _metadesc = value
            End Set
        End Property

        Public Property metakey() As String
            Get
                Return _metakey
            End Get
            Set(ByVal value As String)
                _metakey = value
            End Set
        End Property

        Public Property slug() As String
            Get
                Return _slug
            End Get
            Set(ByVal value As String)
                _slug = value
            End Set
        End Property

        Public Sub New()
            ' Unlike the outer class, the table name handed to the base class here already
            ' includes the prefix.
            MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products_en_gb", "virtuemart_product_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_products_en_gb", Nothing)

            _TRANSLATION_FIELDS = ""
            ' This mapping list is left empty, where the outer class adds one empty entry.
            _SRC_MAPPING_FIELDS = New ArrayList
            _NAME_FIELD = "product_name"
            _IN_MYOB_FIELD_NAME = ""
            _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        End Sub

    End Class

End Class
