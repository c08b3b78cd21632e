''' <summary>
''' Represents one VirtueMart category row and keeps it in step with its related tables: the English
''' translation table, the parent/child table, media links, and the special-category rows tied to
''' products. Saving runs the base class store on the main row first, then writes the name,
''' description and slug through the nested translation helper. That helper has to be keyed by the
''' id the first write produced. Several members present the stored columns in the generic category
''' shape the base type expects, so dates become Unix-time strings, ids become strings and the
''' published flag becomes Y or N. Other methods clean up orphaned or stale special categories,
''' renumber the ordering column, attach an image, and record the parent through VM2_CategoryXref.
''' </summary>
Public Class VM2_Category
    Inherits VMCategory

    ''' <summary>
    ''' Nothing until the main row has been stored. Store and the parent and media methods use this
    ''' id as the key for the translation, xref and media rows.
    ''' </summary>
    Protected _virtuemart_category_id As Nullable(Of UInteger)
    Protected _virtuemart_vendor_id As UInteger
    Protected _slug As String
    Protected _category_template As String
    Protected _category_layout As String
    Protected _category_product_layout As String
    Protected _limit_list_start As Integer
    Protected _limit_list_step As String
    Protected _limit_list_max As Integer
    Protected _limit_list_initial As Integer
    Protected _hits As Integer
    Protected _cat_params As String
    Protected _customtitle As String
    Protected _metadesc As String
    Protected _metakey As String
    Protected _metarobot As String
    Protected _metaauthor As String
    Protected _ordering As Integer
    ''' <summary>
    ''' Read under the alias field_shared, and exposed through the field_shared property rather than
    ''' a property named shared.
    ''' </summary>
    Protected _shared As String
    ''' <summary>
    ''' Stored as an integer, but category_publish presents it as Y when it is greater than zero and
    ''' as N otherwise.
    ''' </summary>
    Protected _published As Integer
    Protected _has_children As Integer
    Protected _has_medias As Integer
    ''' <summary>
    ''' The three timestamps are nullable, so a row that has never been created, modified or locked
    ''' holds Nothing rather than a default date.
    ''' </summary>
    Protected _created_on As Nullable(Of Date)
    Protected _created_by As Integer
    Protected _modified_on As Nullable(Of Date)
    Protected _modified_by As Integer
    Protected _locked_on As Nullable(Of Date)
    Protected _locked_by As Integer

    Public Property virtuemart_category_id As Nullable(Of UInteger)
        Get
            Return _virtuemart_category_id
        End Get
        Set(value As Nullable(Of UInteger))
            _virtuemart_category_id = value
        End Set
    End Property
    Public Property virtuemart_vendor_id As UInteger
        Get
            Return _virtuemart_vendor_id
        End Get
        Set(value As UInteger)
            _virtuemart_vendor_id = value
        End Set
    End Property
    Public Property slug As String
        Get
            Return _slug
        End Get
        Set(value As String)
            _slug = value
        End Set
    End Property
    Public Property category_template As String
        Get
            Return _category_template
        End Get
        Set(value As String)
            _category_template = value
        End Set
    End Property
    Public Property category_layout As String
        Get
            Return _category_layout
        End Get
        Set(value As String)
            _category_layout = value
        End Set
    End Property
    Public Property category_product_layout As String
        Get
            Return _category_product_layout
        End Get
        Set(value As String)
            _category_product_layout = value
        End Set
    End Property
    Public Property limit_list_start As Integer
        Get
            Return _limit_list_start
        End Get
        Set(value As Integer)
            _limit_list_start = value
        End Set
    End Property
    Public Property limit_list_step As String
        Get
            Return _limit_list_step
        End Get
        Set(value As String)
            _limit_list_step = value
        End Set
    End Property
    Public Property limit_list_max As Integer
        Get
            Return _limit_list_max
        End Get
        Set(value As Integer)
            _limit_list_max = value
        End Set
    End Property
    Public Property limit_list_initial As Integer
        Get
            Return _limit_list_initial
        End Get
        Set(value As Integer)
            _limit_list_initial = value
        End Set
    End Property
    Public Property hits As Integer
        Get
            Return _hits
        End Get
        Set(value As Integer)
            _hits = value
        End Set
    End Property
    Public Property cat_params As String
        Get
            Return _cat_params
        End Get
        Set(value As String)
            _cat_params = value
        End Set
    End Property
    Public Property metadesc As String
        Get
            Return _metadesc
        End Get
        Set(value As String)
            _metadesc = value
        End Set
    End Property
    Public Property customtitle As String
        Get
            Return _customtitle
        End Get
        Set(value As String)
            _customtitle = value
        End Set
    End Property
    Public Property metakey As String
        Get
            Return _metakey
        End Get
        Set(value As String)
            _metakey = value
        End Set
    End Property
    Public Property metarobot As String
        Get
            Return _metarobot
        End Get
        Set(value As String)
            _metarobot = value
        End Set
    End Property
    Public Property metaauthor As String
        Get
            Return _metaauthor
        End Get
        Set(value As String)
            _metaauthor = value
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
    Public Property field_shared As String
        Get
            Return _shared
        End Get
        Set(value As String)
            _shared = value
        End Set
    End Property
    Public Property published As Integer
        Get
            Return _published
        End Get
        Set(value As Integer)
            _published = value
        End Set
    End Property
    Public Property has_children As Integer
        Get
            Return _has_children
        End Get
        Set(value As Integer)
            _has_children = value
        End Set
    End Property
    Public Property has_medias As Integer
        Get
            Return _has_medias
        End Get
        Set(value As Integer)
            _has_medias = value
        End Set
    End Property
    Public Property created_on As Nullable(Of Date)
        Get
            Return _created_on
        End Get
        Set(value As Nullable(Of Date))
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
    Public Property modified_on As Nullable(Of Date)
        Get
            Return _modified_on
        End Get
        Set(value As Nullable(Of Date))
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
    Public Property locked_on As Nullable(Of Date)
        Get
            Return _locked_on
        End Get
        Set(value As Nullable(Of Date))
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

	''' <summary>
	''' Presents created_on as a Unix-time string for the base type. The setter goes the other way,
	''' converting the string through FromUnixTime and then MYSQLDateTime before storing it.
	''' </summary>
	Public Overrides Property c_date() As String
		Get
			Return clCommon.ToUnixTime(_created_on)

		End Get
		Set(ByVal Value As String)
            _created_on = clCommon.MYSQLDateTime(clCommon.FromUnixTime(Value))

        End Set
	End Property
	''' <summary>
	''' Same Unix-time round trip as c_date, applied to modified_on.
	''' </summary>
	Public Overrides Property mdate() As String
		Get
			Return clCommon.ToUnixTime(_modified_on)

		End Get
		Set(ByVal Value As String)
            _modified_on = clCommon.MYSQLDateTime(clCommon.FromUnixTime(Value))
        End Set
    End Property

    ''' <summary>
    ''' Exposes the unsigned nullable id as a string through VB implicit conversion. A string that
    ''' does not convert to an unsigned integer raises a cast exception in the setter.
    ''' </summary>
    Public Overrides Property category_id As String
        Get
            Return _virtuemart_category_id
        End Get
        Set(value As String)
            _virtuemart_category_id = value
        End Set
    End Property
    ''' <summary>
    ''' String view of the vendor id, using the same implicit conversion as category_id.
    ''' </summary>
    Public Overrides Property vendor_id As String
        Get
            Return _virtuemart_vendor_id
        End Get
        Set(value As String)
            _virtuemart_vendor_id = value
        End Set
    End Property
    ''' <summary>
    ''' Maps the integer published column onto a Y/N flag. For example, 1 or 5 read as Y, while 0 or
    ''' a negative number read as N.
    ''' </summary>
    Public Overrides Property category_publish As String
        Get
            If _published > 0 Then Return "Y"
            Return "N"
        End Get
        Set(value As String)
            ' The comparison trims the value and ignores case, so " y " publishes and anything
            ' else unpublishes. A Nothing value throws inside Trim and falls to the catch, which
            ' also unpublishes.
            Try
                If value.ToUpper.Trim = "Y" Then
                    _published = 1
                Else
                    _published = 0
                End If
            Catch ex As Exception
                _published = 0
            End Try
        End Set
    End Property

    Public Sub New()
        ' Base arguments name the main table and its key. The lines below then rebuild the input
        ' and output names with the Joomla prefix.
        MyBase.New("virtuemart_categories", "virtuemart_category_id", "virtuemart_categories")
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "categories"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "virtuemart_category_id"
        ' Appended to the select so the shared column also arrives under the field_shared name
        ' that the property uses.
        _TRANSLATION_FIELDS = ", shared As field_shared"
        ' The source and destination lists pair up by position: cdate maps to c_date and shared
        ' maps to field_shared. Both lists must stay the same length and in the same order.
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("cdate")
        _SRC_MAPPING_FIELDS.Add("shared")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("c_date")
        _DEST_MAPPING_FIELDS.Add("field_shared")
        _NAME_FIELD = "category_name"
        _IN_MYOB_FIELD_NAME = ""

    End Sub

    ''' <summary>
    ''' The inner join to the en_gb table drops any category that has no translation row. The left
    ''' join to the xref table keeps categories without a parent, leaving their parent and child
    ''' columns null. strCriteria and Ordering are appended as given, so callers must include their
    ''' own WHERE and ORDER BY keywords.
    ''' </summary>
    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional MakeSafe As Boolean = True) As String
        Dim SQL As String
        SQL = "SELECT p.`category_parent_id`, p.`category_child_id`, c.*, e.`category_name`, e.`category_description`, e.`metadesc`, e.`metakey`, e.`customtitle`, e.`slug` " & _
        "FROM `" & _JOOMLA_HEADER & "virtuemart_categories` AS c JOIN `" & _JOOMLA_HEADER & "virtuemart_categories_en_gb` AS e ON c.virtuemart_category_id = e.virtuemart_category_id " & _
        "LEFT join `" & _JOOMLA_HEADER & "virtuemart_category_categories` AS p ON p.category_child_id = c.virtuemart_category_id  " & _
        strCriteria & "  " & _
        Ordering

        Return SQL
    End Function

    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        ' Virtuemart category storage is done in 2 tables.  The data for these two tables is joined by the parents
        ' function Store.  Saving in the joined table (Name/description) will cause in issue when the parent tried
        ' to save if there is no change.  The parent save will be triggered to either insert if this is a new item,
        ' or update the modified date if nothing has changed (and most table 'Store' functions will not save 
        ' anything if nothing has changed.)  To save the child item,  we will need to do a manual save like we
        ' would in a descendantclass, and then reload the current item from these saves.

        Try
            ' Stays False unless every stage succeeds, because the check after the With block
            ' turns any False into an exception.
            Dim bolResult As Boolean = False

            ' The helper owns the translation row. The values copied into it below are the ones
            ' that get written there.
            Dim oEN_GB As New VM2_Category_EN_GB
            ' A missing name aborts before anything is written. The catch at the end rethrows it
            ' wrapped as "Unable to save category name".
            If IsNothing(category_name) Then
                Throw New Exception("Category name cannot be blank")
            End If
            ' Inside this block, dotted names refer to the translation helper, while undotted ones
            ' such as virtuemart_category_id still refer to this category.
            With oEN_GB
                ._ConnectedDatabase = _ConnectedDatabase
                .category_name = category_name
                .category_description = category_description
                .customtitle = customtitle
                .metadesc = metadesc
                .metakey = metakey
                .slug = slug

                ' Does the Category Name/description data (to be saved in a subtable) already have a record?
                bolResult = MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)

                ' The translation work only runs after the main row is stored, because that store
                ' is what gives a new category the id used for the slug and the join key.
                If bolResult = True Then
                    ' Nothing and blank slugs are tested separately, since calling Trim on Nothing
                    ' would throw. Either case builds the cleaned name, a dash, then the id; for
                    ' category 42 the slug ends in "-42".
                    If IsNothing(.slug) Then
                        .slug = CleanURL(.category_name) & "-" & virtuemart_category_id
                    End If
                    If .slug.Trim = "" Then
                        .slug = CleanURL(.category_name) & "-" & virtuemart_category_id
                    End If

                    ' Appends "a" until no other category owns the slug. If "shoes-42" belongs to
                    ' category 7, this category gets "shoes-42a", or "shoes-42aa" if that is taken
                    ' as well.
                    .slug = .ValidateSlug(.slug, virtuemart_category_id)

                    ' Now retrieve the data for this category name (translated data)
                    If Not .GetRecords(" WHERE " & SafeName(_INDEX_FIELD) & " = " & virtuemart_category_id & " ", "", True).EOF Then
                        ' A record exists in the category_name (language translated) table, 
                        ' -- make sure the ID match for the join is 
                        ' set correctly
                        .virtuemart_category_id = virtuemart_category_id
                    End If

                    ' Save language translation data (Can't do it through the store function above because it would try to join to the parent on save!)
                    bolResult = .Store(True)

                    ' Copies the saved values back so that this object shows the final slug,
                    ' including any suffix ValidateSlug added.
                    If bolResult = True Then
                        ' Now both sets of data (from the parent, and from the subtable are saved, but, if the class
                        ' was previously loaded, the new primary key is not.  Reload the object to ensure that the
                        ' new key is set. 

                        Me.category_name = .category_name
                        Me.category_description = .category_description
                        Me.metadesc = .metadesc
                        Me.metakey = .metakey
                        Me.slug = .slug

                        ' If the translation row still carries a different key than the stored
                        ' category, the helper moves it to this category's id so the en_gb join in
                        ' getQuery finds it.
                        If CDbl(.virtuemart_category_id) <> virtuemart_category_id Then
                            bolResult = .ChangePrimaryKey(virtuemart_category_id)
                        End If
                    End If

                End If
            End With

            ' Any stage returning False ends here as an exception, so callers see either True or a
            ' thrown error.
            If bolResult = False Then
                Throw New Exception("Unable to save category name")
            End If

            Return bolResult
        Catch ex As Exception
            ' Wraps whatever was thrown, including the blank-name check, keeping the original as
            ' the inner exception.
            Throw New Exception("Unable to save category name", ex)
        End Try

    End Function


    ''' <summary>
    ''' Deletes every special category that does not belong to a product in sProductIDs. It then
    ''' clears orphaned translation and calc-category rows and has vm2_Calcs remove its old
    ''' specials, each step running only while the earlier ones succeed.
    ''' </summary>
    Public Function RemoveOldSpecialCategories(ByVal sProductIDs() As String) As Boolean
        Try
            Dim bolResult As Boolean = True
            Dim strIDList As String = ""
            Dim SQL As String = ""
            Dim dt As DataTable

            ' Save array of current special_category string( array of ','.stringof(product_ids)")
            ' As of 2022 06, virtuemart categories are marked as a special category by a null 
            ' category ID and the word 'product_special_category' in the params field.
            For Each sProductID As String In sProductIDs
                ' Finds the special category for one product by matching
                ' virtuemart_product_id="<id>" anywhere in cat_params. Backslashes and single
                ' quotes in the id are escaped before it is placed in the LIKE pattern.
                SQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & _OUTPUT_TABLE & " WHERE cat_params LIKE '%product_special_category%' " & _
                    " AND cat_params LIKE '%virtuemart_product_id=""" & Replace(Replace(sProductID, "\", "\\"), "'", "''") & """%' "
                dt = GetDataTable(SQL)
                ' Only the first matching row's id is collected for each product. Products with no
                ' special category add nothing to the list.
                If dt.Rows.Count > 0 Then
                    If strIDList = "" Then
                        strIDList = dt.Rows(0).Item("id")
                    Else

                        ' Builds a comma list. For example, products 5 and 9 with special
                        ' categories 12 and 30 give "12,30".
                        strIDList = strIDList & "," & dt.Rows(0).Item("id")
                    End If
                End If
            Next

            ' Delete all ids from table with catid, not found in product list
            SQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE cat_params LIKE '%product_special_category%' "
            ' When the list is empty, the DELETE keeps only its LIKE filter and removes every
            ' special category.
            If strIDList.Trim <> "" Then
                SQL = SQL & "AND virtuemart_category_id NOT IN (" & strIDList & ");"
            End If

            bolResult = ExecuteSQL(SQL, False)

            ' Translation orphans are cleared only after the main rows are gone, since
            ' RemoveOrphans keys on ids missing from the main table.
            If bolResult = True Then
                With New VM2_Category_EN_GB
                    ._ConnectedDatabase = _ConnectedDatabase
                    bolResult = .RemoveOrphans
                End With
            End If

            ' Calc-category links to the deleted categories are cleared the same way, and only if
            ' the translation cleanup succeeded.
            If bolResult = True Then
                With New VM2_Calc_Categories
                    ._ConnectedDatabase = _ConnectedDatabase
                    bolResult = .RemoveOrphans()
                End With
            End If

            If bolResult = True Then
                ' Passes the same product list on, so vm2_Calcs can apply its own rule about which
                ' specials to keep.
                With New vm2_Calcs()
                    ._ConnectedDatabase = _ConnectedDatabase
                    bolResult = .RemoveOldSpecials(sProductIDs)
                End With
            End If

            Return bolResult
        Catch ex As Exception
            ' Any exception from the lookups or deletes is reported as False rather than thrown.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the external_id column that SetParentID later looks up when a parent of 0 arrives
    ''' with an external id. Both integers are placed directly into the UPDATE.
    ''' </summary>
    Public Function setCustomListID(ByVal iVirtuemartCategoryID As Integer, ByVal iCustomListId As Integer) As Boolean
        Try
            Dim strSQL As String
            strSQL = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET external_id = " & iCustomListId & " WHERE " & SafeName(_INDEX_FIELD) & " = " & iVirtuemartCategoryID & ";"

            Return ExecuteSQL(strSQL, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Renumbers the ordering column from 1 upward, sorted by parent name and then category name.
    ''' It writes all the new values in one INSERT ... ON DUPLICATE KEY UPDATE statement.
    ''' </summary>
    Public Overrides Function CorrectOrdering() As Boolean
        Try
            Dim bolResult As Boolean
            Dim SQL As String
            Dim dt As DataTable

            ' Resets the MySQL user variable @i used as the counter below. User variables belong
            ' to a session, so the numbering continues from 0 only when ExecuteSQL and
            ' GetDataTable share one connection.
            SQL = "SELECT 0 INTO @i;"

            bolResult = ExecuteSQL(SQL, False)

            ' The inner join to the xref table means a category without a parent/child row gets no
            ' new ordering. A category whose parent has no translation has a null parent_category,
            ' which MySQL sorts ahead of the named parents.
            SQL = "SELECT *, @i:=@i+1 AS new_ordering FROM (" & _
                " SELECT p.category_name as parent_category, e.* FROM " & _JOOMLA_HEADER & "virtuemart_categories_en_gb as e" & _
                    " JOIN " & _JOOMLA_HEADER & "virtuemart_category_categories as cc on cc.category_child_id = e.virtuemart_category_id" & _
                    " LEFT JOIN " & _JOOMLA_HEADER & "virtuemart_categories_en_gb as p on cc.category_parent_id = p.virtuemart_category_id" & _
                    " ORDER BY p.category_name, e.category_name" & _
                " ) as cattable "

            dt = GetDataTable(SQL)

            Dim strInsert As String = ""
            Dim strValues As String = ""
            ' With ON DUPLICATE KEY UPDATE, the insert acts as a bulk update of existing rows. For
            ' example, rows (7,1),(3,2) set category 7 to ordering 1 and category 3 to ordering 2.
            strInsert = "INSERT INTO " & _JOOMLA_HEADER & "virtuemart_categories (virtuemart_category_id, ordering) VALUES "
            For Each dr As DataRow In dt.Rows
                If strValues = "" Then
                    strValues = "(" & dr("virtuemart_category_id") & ", " & dr("new_ordering") & ")"
                Else
                    strValues = strValues & ",(" & dr("virtuemart_category_id") & ", " & dr("new_ordering") & ")"
                End If
            Next
            ' An empty result leaves the table untouched and still reports success.
            If strValues = "" Then Return True
            strInsert = strInsert & strValues & " ON DUPLICATE KEY UPDATE virtuemart_category_id=VALUES(virtuemart_category_id), ordering=VALUES(ordering);"

            Return ExecuteSQL(strInsert, False)

        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Points the category at one image. It clears the category's existing media links, finds or
    ''' creates the media row for sFileName, then creates or updates the category-to-media link row.
    ''' </summary>
    Public Overridable Function CreateMediaLink(ByVal sFileName As String, ByVal sThumbnail As String, ByVal mfname As String) As Boolean
        Try
            Dim sPath As String
            Dim bolResult As Boolean
            Dim iMediaID As Integer

            sPath = clCommon.ExtractPath(sFileName)
            If Left(sPath, 1) = "/" Then sPath = Right(sPath, Len(sPath) - 1)
            If Not Right(sPath, 1) = "/" Then sPath = sPath & "/"

            ' Media storage uses the category's database connection, so every write goes to the
            ' same shop database.
            Dim vmm As New UnifiedShoppingCarts.Virtuemart.V2.vm_media
            vmm._ConnectedDatabase = _ConnectedDatabase

            ' Lookup media based on ID and file path
            With vmm
                ' Cln out any existing media links for category
                .RemoveProductMedias(_virtuemart_category_id)

                ' Looks up an existing media id for the file, using the configured web image path.
                ' That id is assigned below, so storing updates the existing media row rather than
                ' adding a duplicate.
                iMediaID = .GetMediaID(sFileName, New RalleBex.GEDepartmentParams With {.WebImagePath = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt.web_image_path.ToString.Trim})

                .virtuemart_media_id = iMediaID
                ' Vendor is fixed at 1, and the title is "category_" followed by mfname, so
                ' "shoes" gives "category_shoes".
                .virtuemart_vendor_id = 1
                .file_title = "category_" & mfname
                .file_mimetype = "image/jpeg"
                .file_type = "category"
                .created_on = Now()
                .file_url = sFileName
                .file_url_thumb = sThumbnail
                .published = 1
                ' Passing True lets the store update an existing row. A failure here returns False
                ' before any link is written.
                bolResult = .Store(True)
                If Not bolResult Then Return False

                ' Re-read after storing, because a new media row gets its id only when it is
                ' saved.
                iMediaID = .virtuemart_media_id

            End With

            If iMediaID > 0 Then
                ' Loading by category and media id reuses an existing link row if one exists.
                ' Otherwise the store below inserts a new one.
                With New VM2_CategoryMedias("virtuemart_category_medias", "id", "virtuemart_category_medias")
                    ._ConnectedDatabase = _ConnectedDatabase
                    ' HAndles new singular media for each vendor
                    .Load(.GetID(_virtuemart_category_id, iMediaID), "")
                    .virtuemart_category_id = _virtuemart_category_id
                    .virtuemart_media_id = iMediaID
                    ' An ordering below 1, such as the 0 of a new row, is raised to 1.
                    If CDbl(.ordering) < 1 Then .ordering = 1

                    Return .Store(True)
                End With
            Else
                ' No media id means no link can be made, so this reports failure.
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Records this category's parent in the category_categories table through VM2_CategoryXref. It
    ''' returns True when the stored parent already matches, and False when no usable parent id can
    ''' be found.
    ''' </summary>
    Public Overridable Function SetParentID(ByVal iParentID As Integer, ByVal iExternalID As Integer) As Boolean
        Try
            Dim bolResult As Boolean
            Dim iChildID As Integer

            With New VM2_CategoryXref
                ._ConnectedDatabase = _ConnectedDatabase

                ' Need to handle YetAnotherCart default category
                ' Doubt the very low likelihood that a record will ever exist for a value
                ' of 0 in any CMS.  So err on the side of the low risk, and translate a
                ' source parent of 0 to the proper default root category for YetAnotherCart
                If iParentID = 0 And iExternalID > 0 Then
                    ' The parent becomes the category whose external_id equals iExternalID, the
                    ' value written by setCustomListID. If none is found it stays 0 and the check
                    ' below fails.
                    iParentID = GetIDByField(iExternalID, "external_id")
                End If

                ' With a root id of 0, fail this function by returning false
                If iParentID = 0 Then
                    Return False
                End If

                ' Finds the xref row by this category's id as the child. Each child has at most
                ' one parent row, so loading it covers the whole relationship.
                iChildID = .getID(_virtuemart_category_id)
                If iChildID > 0 Then
                    ' Find existing record
                    ' Xref is completely defined by this unique index, so no need to check for additional
                    ' changes.
                    .Load(iChildID)
                    ' The parent is unchanged, so it returns without writing.
                    If .category_parent_id = iParentID Then Return True
                End If

                ' Create/Save xref data to indicate parent child relationship
                .category_child_id = _virtuemart_category_id
                ' Either updates the loaded row or fills a new one. Store(True) then saves it,
                ' updating rather than duplicating.
                .category_parent_id = iParentID

                bolResult = .Store(True)
                Return bolResult
            End With
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the id of the special category tied to iProductID, or 0 when none is found or the
    ''' query fails. cat_params must start with the type and product entries, and the closing quote
    ''' and pipe stop product 15 from matching the params of product 150.
    ''' </summary>
    Public Overridable Function getSpecialCategoryID(ByVal iProductID As Integer) As Integer
        Try
            Dim dt As DataTable
            Dim SQL As String
            SQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(_INPUT_TABLE) & " " & _
                " WHERE cat_params Like 'type=""product_special_category""|virtuemart_product_id=""" & iProductID & """|%'"

            dt = GetDataTable(SQL)
            If IsNothing(dt) = False Then
                If dt.Rows.Count > 0 Then
                    Return dt.Rows(0).Item("id")
                End If
            End If

            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''VM2 Category Name
    Protected Class VM2_Category_EN_GB
        Inherits RalleBex.Tables.vmTable
        ''' <summary>
        ''' Key for the translation row, held as a string. Store compares it with the category id
        ''' through CDbl and calls ChangePrimaryKey when they differ.
        ''' </summary>
        Private _virtuemart_category_id As String
        Private _category_name As String
        Private _category_description As String
        Private _metadesc As String
        Private _metakey As String
        Private _customtitle As String
        Private _slug As String


        Public Property virtuemart_category_id As String
            Get
                Return _virtuemart_category_id
            End Get
            Set(value As String)
                _virtuemart_category_id = value
            End Set
        End Property
        Public Property category_name As String
            Get
                Return _category_name
            End Get
            Set(value As String)
                _category_name = value
            End Set
        End Property
        Public Property category_description As String
            Get
                Return _category_description
            End Get
            Set(value As String)
                _category_description = value
            End Set
        End Property
        Public Property metadesc As String
            Get
                Return _metadesc
            End Get
            Set(value As String)
                _metadesc = value
            End Set
        End Property
        Public Property metakey As String
            Get
                Return _metakey
            End Get
            Set(value As String)
                _metakey = value
            End Set
        End Property
        Public Property customtitle As String
            Get
                Return _customtitle
            End Get
            Set(value As String)
                _customtitle = value
            End Set
        End Property
        Public Property slug As String
            Get
                Return _slug
            End Get
            Set(value As String)
                _slug = value
            End Set
        End Property

        Public Sub New()
            ' Builds the table name from the connection options' table prefix, while the outer
            ' class uses _JOOMLA_HEADER.
            MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_categories_en_gb", "virtuemart_category_id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_categories_en_gb", Nothing)
            _TRANSLATION_FIELDS = ""
            _SRC_MAPPING_FIELDS = New ArrayList
            _NAME_FIELD = "category_name"
            _IN_MYOB_FIELD_NAME = ""

        End Sub

        ''' <summary>
        ''' Returns sSlug if no row uses it or if the row using it belongs to iVirtuemartCategoryID.
        ''' Otherwise it recurses with "a" appended, and only the first matching row is checked each
        ''' time. A failed query returns the slug as given.
        ''' </summary>
        Public Function ValidateSlug(ByVal sSlug As String, ByVal iVirtuemartCategoryID As Integer) As String
            Try
                Dim dt As DataTable
                Dim strSQL As String = "SELECT virtuemart_category_id FROM " & SafeName(_INPUT_TABLE) & " WHERE `slug` = '" & Replace(Replace(sSlug, "\", "\\"), "'", "''") & "'"
                dt = GetDataTable(strSQL)
                If dt.Rows.Count > 0 Then
                    If dt.Rows(0).Item("virtuemart_category_id") = iVirtuemartCategoryID Then
                        Return sSlug
                    Else
                        Return ValidateSlug(sSlug & "a", iVirtuemartCategoryID)
                    End If
                Else
                    Return sSlug
                End If
            Catch ex As Exception
                Return sSlug
            End Try
        End Function

        ''' <summary>
        ''' Deletes translation rows whose category id no longer exists in the main categories
        ''' table, such as those left after RemoveOldSpecialCategories deletes special categories.
        ''' </summary>
        Public Function RemoveOrphans() As Boolean
            Try
                Dim strDeleteSQL As String
                Dim bolResult As Boolean

                strDeleteSQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE virtuemart_category_id NOT IN (SELECT virtuemart_category_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_categories);"

                bolResult = ExecuteSQL(strDeleteSQL, False)

                Return bolResult
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

End Class

''' <summary>
''' Maps one row of the category_categories table, keyed by id, which links a child category to its
''' parent. SetParentID uses it.
''' </summary>
Public Class VM2_CategoryXref
    Inherits VMCategoryXref

    Protected _id As Integer
    Protected _ordering As Integer

    Public Overridable Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property
    Public Overridable Property ordering As Integer
        Get
            Return _ordering
        End Get
        Set(value As Integer)
            _ordering = value
        End Set
    End Property


    Public Sub New()
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "category_categories"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "id"
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        ' Each mapping list holds one empty entry, which keeps the source and destination lists
        ' the same length.
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _IN_MYOB_FIELD_NAME = ""
    End Sub

End Class
