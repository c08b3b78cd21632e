' Wraps Virtuemart and osCommerce database tables as row classes, built on base table types that
' take an input table, an index field and an output table. Constructors prefix the table names
' with a header string, and most of them also store that header in a module-level field. The
' orphan-cleanup deletes read that field to name the parent tables, so the Virtuemart header most
' recently passed to a constructor decides which tables they check. Lookups build SQL text, run it
' through the base query helpers, and turn errors or empty results into 0, Nothing or False
' instead of raising.
Imports PrisaVel.Constants
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace Virtuemart.V2
    ''' <summary>
    ''' Row of the English category translation table, keyed by virtuemart_category_id; it reads
    ''' from and writes to the same table.
    ''' </summary>
    Public Class vm_category_en_gb
        Inherits vmTable

#Region "Public Properties"
        Public Property virtuemart_category_id As Integer?
        Public Property category_name As String
        Public Property category_description As String
        Public Property metadesc As String
        Public Property metakey As String
        Public Property customtitle As String
        Public Property slug As String
#End Region

        ''' <summary>
        ''' Besides naming the table, this overwrites the shared module header that RemoveOrphans
        ''' and vm_productmedia later rely on.
        ''' </summary>
        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "virtuemart_categories_en_gb",
                       "virtuemart_category_id",
                       sTableHeader & "virtuemart_categories_en_gb", Nothing)

            modVirtuemart.JOOMLA_TABLE_HEADER = sTableHeader

        End Sub

        ''' <summary>
        ''' The index field is virtuemart_category_id itself, so this works as an existence check:
        ''' for 12 it returns 12 if that row exists, and 0 if it doesn't or the query fails.
        ''' </summary>
        Public Function GetRecordID(Category_ID As Integer) As Integer

            Try
                Dim sSQL As String = "SELECT " & Me.SafeName(_INDEX_FIELD) & " AS id " &
                    "FROM " & Me.SafeName(_INPUT_TABLE) & " " &
                    "WHERE " & "virtuemart_category_id = " & Category_ID & ";"

                Dim tTable As DataTable = GetDataTable(sSQL)

                If IsNothing(tTable) Then
                    Return 0
                End If

                ' Only the first row is ever read; the Return inside the loop ends the function.
                For Each Record In tTable.Rows
                    Return Record("id")
                Next

                Return 0
            Catch ex As Exception
                Return 0
            End Try


        End Function

        ''' <summary>
        ''' Builds a list from categories whose metakey holds a "{...}" tag, pairing the category id
        ''' with the tag text. If the query throws, it returns Nothing rather than an empty list, so
        ''' callers must handle both.
        ''' </summary>
        Public Function getCategoryCache() As List(Of GEDepartment)

            Try
                Dim dlRet As New List(Of GEDepartment)

                Dim sSQL As String = "SELECT virtuemart_category_id, metakey " &
                    "FROM " & Me.SafeName(_INPUT_TABLE) & " " &
                    "WHERE metakey LIKE '%{%' " &
                    " ORDER BY virtuemart_category_id"

                Dim Records As DataTable = GetDataTable(sSQL)

                If Not IsNothing(Records) Then
                    For Each Record As Object In Records.Rows

                        Dim ext_id As String

                        ' The LIKE filter guarantees a "{", so s(1) exists. For metakey "shoes
                        ' {D42} sale", s(1) is "D42} sale" and s1(0) is "D42". With no closing
                        ' brace, the whole remainder after "{" is used.
                        Dim s() As String = Record("metakey").ToString.Split("{")

                        Dim s1() As String = s(1).Split("}")

                        ext_id = s1(0)

                        dlRet.Add(New GEDepartment With {
                                  .externalIdField = Record("virtuemart_category_id"),
                                  .displayNameField = ext_id
                                  })

                    Next
                End If


                Return dlRet

            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Deletes translation rows whose category no longer exists in the categories table named
        ''' by the current module header. Returns the ExecuteSQL result, or False on an exception.
        ''' </summary>
        Public Function RemoveOrphans() As Boolean
            Try

                Dim sSQL As String = "DELETE FROM " & _OUTPUT_TABLE & " " &
                    "WHERE virtuemart_category_id NOT IN (SELECT virtuemart_category_id FROM " & modVirtuemart.JOOMLA_TABLE_HEADER & "virtuemart_categories);"

                Return ExecuteSQL(sSQL)
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Writes the current property values with REPLACE INTO, which replaces any row that has
        ''' the same key. Properties that are Nothing are left out of the column list, so those
        ''' columns take their table defaults in the new row.
        ''' </summary>
        Public Overridable Function StoreCategory() As Boolean

            Try

                Dim sSQL As String = "REPLACE INTO " & _OUTPUT_TABLE & " "

                ' Reading .Value on an unset virtuemart_category_id throws, which is caught below
                ' and makes the method return False. CInt's result is stored as text because the
                ' dictionary holds strings.
                Dim SQLDict As New Dictionary(Of String, String) From {
                    {"virtuemart_category_id", CInt(_virtuemart_category_id.Value)},
                    {"category_name", _category_name},
                    {"category_description", _category_description},
                    {"metakey", _metakey},
                    {"customtitle", _customtitle},
                    {"slug", _slug}
                }

                Dim tFields As New List(Of String)
                Dim tValues As New List(Of String)

                For Each itm In SQLDict
                    If Not IsNothing(itm.Value) Then

                        tFields.Add(SafeName(itm.Key))
                        ' Backslashes are doubled, then single quotes are doubled, so It's a\b
                        ' becomes 'It''s a\\b' inside the statement.
                        tValues.Add("'" & itm.Value.Replace("\", "\\").Replace("'", "''") & "'")
                    End If
                Next

                ' Field and value are always added in pairs, so the counts match. In practice this
                ' only stops the statement when no property had a value.
                If tFields.Count = tValues.Count And tFields.Count > 0 Then
                    sSQL &= "(" & String.Join(",", tFields.ToArray) & ") " &
                        "VALUES (" & String.Join(",", tValues.ToArray) & ")"

                    Return ExecuteSQL(sSQL)
                End If

                Return False

            Catch ex As Exception
                Return False
            End Try

        End Function

    End Class
End Namespace

#Region "Controllers"
''' <summary>
''' Link rows pairing a calculation id with a category id, keyed by a separate id column.
''' </summary>
Public Class vm_calc_categories
    Inherits RalleBex.Tables.vmTable

    Public Property id As Integer?
    Public Property virtuemart_calc_id As Integer
    Public Property virtuemart_category_id As Integer


    Public Sub New(sTableHeader As String)
        MyBase.New(sTableHeader & "virtuemart_calc_categories",
                   "id",
                   sTableHeader & "virtuemart_calc_categories", Nothing)

        modVirtuemart.JOOMLA_TABLE_HEADER = sTableHeader

    End Sub

    ''' <summary>
    ''' UserID is accepted but ignored; only RecordID reaches the base Load.
    ''' </summary>
    Public Overloads Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")

        MyBase.Load(RecordID)

    End Sub

    ''' <summary>
    ''' Removes links whose category or whose calculation no longer exists; either missing parent is
    ''' enough to delete the row.
    ''' </summary>
    Public Function RemoveOrphans() As Boolean
        Try

            Dim sSQL As String = "DELETE FROM " & _OUTPUT_TABLE & " " &
                "WHERE virtuemart_category_id NOT IN (SELECT virtuemart_category_id FROM " & modVirtuemart.JOOMLA_TABLE_HEADER & "virtuemart_categories) " &
                "OR virtuemart_calc_id NOT IN (SELECT virtuemart_calc_id FROM " & modVirtuemart.JOOMLA_TABLE_HEADER & "virtuemart_calcs);"

            Return ExecuteSQL(sSQL)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the id of the first link matching both ids. It returns 0 when there is no match, no
    ''' table, or an exception.
    ''' </summary>
    Public Function getID(iCalcID As Integer, iCategoryID As Integer) As Integer

        Try
            Dim sSQL As String = "SELECT " & _INDEX_FIELD & " AS id " &
                "FROM " & _INPUT_TABLE & " " &
                "WHERE " & "virtuemart_calc_id = " & iCalcID & " " &
                "AND " & "virtuemart_category_id = " & iCategoryID & ";"

            Dim tTable As DataTable = GetDataTable(sSQL)

            If IsNothing(tTable) Then Return 0
            If tTable.Rows.Count > 0 Then
                Return tTable.Rows(0)("id")
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class

''' <summary>
''' Link rows between products and media items, with an ordering value kept as text.
''' </summary>
Public Class vm_productmedia
    Inherits vmTable
    Private _ordering As String

#Region "Public Properties"
    Public Property id As String
    Public Property virtuemart_product_id As String
    Public Property virtuemart_media_id As String
    Public Property ordering As String
        Get
            Return _ordering
        End Get
        Set(ByVal value As String)
            _ordering = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The base call uses the arguments, but the assignments below then reset the table names and
    ''' index field to fixed values. After construction the table is always the module header plus
    ''' "virtuemart_product_medias", whatever is passed.
    ''' </summary>
    Public Sub New(Optional sInputTable As String = "virtuemart_product_medias",
                      Optional sIndexField As String = "id",
                      Optional sOutputTable As String = "virtuemart_product_medias")
        MyBase.New(modVirtuemart.JOOMLA_TABLE_HEADER & sInputTable,
                    sIndexField,
                    modVirtuemart.JOOMLA_TABLE_HEADER & sOutputTable, Nothing)


        ' This reads the module header rather than setting it, so an earlier constructor must
        ' already have set it. Otherwise the table names lack their prefix.
        _JOOMLA_HEADER = modVirtuemart.JOOMLA_TABLE_HEADER
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "product_medias"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE


        _INDEX_FIELD = "id"
        _TRANSLATION_FIELDS = ""

        ' Each mapping list holds a single empty string, not zero entries.
        _SRC_MAPPING_FIELDS = New ArrayList From {
            ""
        }
        _DEST_MAPPING_FIELDS = New ArrayList From {
            ""
        }

        _INDEX_FIELD = "id"
        _NAME_FIELD = "virtuemart_product_id"

        _IN_MYOB_FIELD_NAME = ""

    End Sub

    Public Overloads Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")

        MyBase.Load(RecordID)

    End Sub

    ''' <summary>
    ''' Returns all rows, or only those for one product, sorted by product and then media id unless
    ''' another ORDER BY is supplied. For dblItemID "7" the filter is WHERE virtuemart_product_id =
    ''' '7'. With no Try block, query errors reach the caller.
    ''' </summary>
    Public Overrides Function GetRecords(Optional dblItemID As String = "",
                                         Optional Ordering As String = "",
                                         Optional MakeSafe As Boolean = True) As ADODB.Recordset

        Dim rsTmp As ADODB.Recordset
        If Ordering = "" Then Ordering = "ORDER BY virtuemart_product_id, virtuemart_media_id"

        Dim TableName As String
        Dim strWhere As String = ""

        If dblItemID <> "" Then
            strWhere = "WHERE virtuemart_product_id = '" & dblItemID.Replace("\", "\\").Replace("'", "''") & "' "
        End If

        TableName = _INPUT_TABLE
        If MakeSafe Then
            TableName = SafeName(_INPUT_TABLE)
        End If

        Dim strSQL As String = "SELECT * FROM " & TableName & " " & strWhere & " " & Ordering & ";"

        '--- open the table as an ADO recordset
        rsTmp = GetRecordset(strSQL)

        Return rsTmp
    End Function

    ''' <summary>
    ''' Returns the link id for the product and media pair, or 0. If no recordset comes back,
    ''' reading EOF throws, and the Catch also turns that into 0.
    ''' </summary>
    Public Function GetID(iProductID As Integer, iMediaId As Integer) As Integer
        Try
            Dim sSQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " AS id " &
               "FROM " & SafeName(_INPUT_TABLE) & " " &
               "WHERE virtuemart_product_id = " & iProductID.ToString & "  " &
               "AND virtuemart_media_id = " & iMediaId.ToString & " "

            Dim rsTmp As ADODB.Recordset = GetRecordset(sSQL)

            If Not rsTmp.EOF Then
                Return rsTmp.Fields("id").Value
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class

Namespace OsCommerce
    ''' <summary>
    ''' Row of the osCommerce address book, keyed by address_book_id. Its constructor stores the
    ''' header in the osCommerce module field, not the Virtuemart one.
    ''' </summary>
    Public Class os_address_book
        Inherits MYSQL_Table

#Region "Public Properties"
        Public Property address_book_id As Integer?
        Public Property customers_id As Integer?
        Public Property entry_gender As String
        Public Property entry_company As String
        Public Property entry_firstname As String
        Public Property entry_lastname As String
        Public Property entry_street_address As String
        Public Property entry_suburb As String
        Public Property entry_postcode As String
        Public Property entry_city As String
        Public Property entry_state As String
        Public Property entry_country_id As Integer?
        Public Property entry_zone_id As Integer?

#End Region

        Public Sub New(sTableHeader As String)
            MyBase.New(sTableHeader & "address_book",
                       "address_book_id",
                       sTableHeader & "address_book", Nothing)

            modOsCommerce.OSCOMMERCE_TABLE_HEADER = sTableHeader

        End Sub


    End Class
End Namespace
#End Region
