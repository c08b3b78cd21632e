' Maps several shop database tables onto MYSQL_Table subclasses, one class per table. Each class
' exposes the table's columns as string properties and passes its table name, index field and
' output table to the base constructor. Most loading and storing is left to the base class; these
' classes add listing queries, a key change that writes a hierarchy row, and raw inserts and
' deletes of term links. uc_term_data picks its table names from modTransfer.UBERCART_VERSION, and
' getVID caches a vocabulary id in modTransfer.UBERCART_VID, which every instance shares. uc_user
' overrides getQuery so that each user row also carries billing and delivery details from that
' user's latest order.
Imports RalleBex.Misc
Imports RalleBex.Tables

''' <summary>
''' Columns of the uc_taxes table, all kept as strings, so any numeric use of rate or weight has to
''' parse the value first.
''' </summary>
Public Class uc_taxes
    Inherits MYSQL_Table

    Private _id As String
    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property

    Private _name As String
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Private _rate As String
    Public Property rate() As String
        Get
            Return _rate
        End Get
        Set(ByVal Value As String)
            _rate = Value
        End Set
    End Property

    Private _shippable As String
    Public Property shippable() As String
        Get
            Return _shippable
        End Get
        Set(ByVal Value As String)
            _shippable = Value
        End Set
    End Property

    Private _taxed_product_types As String
    Public Property taxed_product_types() As String
        Get
            Return _taxed_product_types
        End Get
        Set(ByVal Value As String)
            _taxed_product_types = Value
        End Set
    End Property

    Private _taxed_line_items As String
    Public Property taxed_line_items() As String
        Get
            Return _taxed_line_items
        End Get
        Set(ByVal Value As String)
            _taxed_line_items = Value
        End Set
    End Property

    Private _weight As String
    Public Property weight() As String
        Get
            Return _weight
        End Get
        Set(ByVal Value As String)
            _weight = Value
        End Set
    End Property


    Public Sub New()
        ' Input table, index field and output table are all the same here, so reads and writes
        ' both go to uc_taxes.
        MyBase.New("uc_taxes", "id", "uc_taxes", Nothing)
        MyBase._INDEX_FIELD = "id"
        ' Left empty here, unlike uc_user, which sets it to its in_myob column.
        MyBase._IN_MYOB_FIELD_NAME = ""
    End Sub

    ''' <summary>
    ''' UserID is accepted but never used; only RecordID reaches the base Load, with Nothing passed
    ''' as the second argument.
    ''' </summary>
    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID, Nothing)
    End Sub

    Public Function GetRecords() As ADODB.Recordset


        ' Reads the whole table sorted by the index field, e.g. SELECT * FROM uc_taxes ORDER BY
        ' id;
        Dim strSql As String = "SELECT * FROM " & Me._INPUT_TABLE & " ORDER BY " & Me._INDEX_FIELD & ";"

        Return MyBase.GetRecordset(strSql, "")

    End Function


End Class

''' <summary>
''' Taxonomy term rows, whose table name depends on modTransfer.UBERCART_VERSION as it stands when
''' the constructor runs.
''' </summary>
Public Class uc_term_data
    Inherits MYSQL_Table

    Private _tid As String
    Public Property tid() As String
        Get
            Return _tid
        End Get
        Set(ByVal Value As String)
            _tid = Value
        End Set
    End Property

    Private _vid As String
    Public Property vid() As String
        Get
            Return _vid
        End Get
        Set(ByVal Value As String)
            _vid = Value
        End Set
    End Property

    Private _name As String
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Private _description As String
    Public Property description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
        End Set
    End Property

    Private _weight As String
    Public Property weight() As String
        Get
            Return _weight
        End Get
        Set(ByVal Value As String)
            _weight = Value
        End Set
    End Property

    Private _customlistid As String
    Public Property customlistid() As String
        Get
            Return _customlistid
        End Get
        Set(ByVal Value As String)
            _customlistid = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New("term_data", "tid", "term_data", Nothing)

        ' From version 7 on, terms live in taxonomy_term_data, so both the read table and the
        ' write table are switched while the index field stays tid. The version is checked only
        ' here, so changing it later does not affect instances that already exist.
        If modTransfer.UBERCART_VERSION >= 7 Then
            MyBase._INPUT_TABLE = "taxonomy_term_data"
            MyBase._OUTPUT_TABLE = "taxonomy_term_data"
        End If


    End Sub


    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

        MyBase.Load(RecordID, Nothing)

    End Sub

    Public Function GetRecords() As ADODB.Recordset


        ' The same whole-table read as in uc_taxes, but against whichever table the constructor
        ' chose.
        Dim strSql As String = "SELECT * FROM " & Me._INPUT_TABLE & " ORDER BY " & Me._INDEX_FIELD & ";"
        Return GetRecordset(strSql, "")
    End Function

    ''' <summary>
    ''' Before the base key change runs, a row of the new key and 0 is inserted into the hierarchy
    ''' table for the current version. The base change runs only if that insert succeeds. A failed
    ''' insert or any exception returns False. The key is passed through clCommon.MYSQLText before
    ''' it goes into the SQL text.
    ''' </summary>
    Public Overrides Function ChangePrimaryKey(ByVal strNewValue As String) As Boolean


        Try
            Dim strTableName As String = "term_hierarchy"
            ' The hierarchy table name follows the same version switch that the constructor
            ' applies to the data table.
            If modTransfer.UBERCART_VERSION >= 7 Then
                strTableName = "taxonomy_term_hierarchy"
            End If

            If ExecuteSQL("INSERT INTO " & strTableName & " VALUES ('" & clCommon.MYSQLText(strNewValue) & "', 0);", False) Then
                Return MyBase.ChangePrimaryKey(strNewValue)
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the index field and CustomListID for every row of the current input table, or
    ''' Nothing if the query throws, so callers must check for Nothing.
    ''' </summary>
    Public Function getCustomIDList() As DataTable
        Try
            Dim strSQL As String = "SELECT " & _INDEX_FIELD & ", CustomListID FROM " & SafeName(_INPUT_TABLE) & ";"
            Return GetDataTable(strSQL)
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Writes the same key-and-0 hierarchy row as ChangePrimaryKey but leaves the primary key
    ''' alone, and returns the ExecuteSQL result. If an exception occurs, the function ends without
    ''' a Return and so yields False.
    ''' </summary>
    Public Function setHeirarchy(ByVal strNewValue As String) As Boolean
        Try
            Dim strTableName As String = "term_hierarchy"
            If modTransfer.UBERCART_VERSION >= 7 Then
                strTableName = "taxonomy_term_hierarchy"
            End If
            Return ExecuteSQL("INSERT INTO " & strTableName & " VALUES ('" & clCommon.MYSQLText(strNewValue) & "', 0);", False)

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the vocabulary id cached in modTransfer.UBERCART_VID. Because the cache lives in the
    ''' module, all instances share it, and the lookup repeats only while the cached value is not
    ''' positive.
    ''' </summary>
    Public Function getVID() As Integer

        Try

            ' Any positive cached value is returned at once, without a query, whatever the
            ' version.
            If modTransfer.UBERCART_VID > 0 Then
                Return modTransfer.UBERCART_VID
            End If

            ' Below version 7 nothing is looked up, so the cached value is returned as it is, e.g.
            ' 0 if nothing has set it.
            If modTransfer.UBERCART_VERSION >= 7 Then
                ' LIKE without a wildcard matches only the text catalog, compared under the
                ' column's collation. The first row returned supplies vid.
                Dim catDT As DataTable = GetDataTable("SELECT vid FROM taxonomy_vocabulary WHERE machine_name like 'catalog';")

                If catDT.Rows.Count > 0 Then
                    modTransfer.UBERCART_VID = catDT.Rows(0).Item("vid")

                Else
                    ' Set vid default
                    modTransfer.UBERCART_VID = 1
                End If

            End If

            Return modTransfer.UBERCART_VID

        Catch ex As Exception
            ' On any error, such as a failed query, the cached value is returned unchanged.
            Return modTransfer.UBERCART_VID
        End Try

    End Function



End Class


''' <summary>
''' User rows from the users table, keyed by uid, with getQuery overridden to add billing and
''' delivery details taken from each user's latest order.
''' </summary>
Public Class uc_user
    Inherits MYSQL_Table

    Private _uid As String
    Public Property uid() As String
        Get
            Return _uid
        End Get
        Set(ByVal Value As String)
            _uid = Value
        End Set
    End Property

    Private _name As String
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Private _pass As String
    Public Property pass() As String
        Get
            Return _pass
        End Get
        Set(ByVal Value As String)
            _pass = Value
        End Set
    End Property

    Private _mail As String
    Public Property mail() As String
        Get
            Return _mail
        End Get
        Set(ByVal Value As String)
            _mail = Value
        End Set
    End Property

    Private _mode As String
    Public Property mode() As String
        Get
            Return _mode
        End Get
        Set(ByVal Value As String)
            _mode = Value
        End Set
    End Property

    Private _sort As String
    Public Property sort() As String
        Get
            Return _sort
        End Get
        Set(ByVal Value As String)
            _sort = Value
        End Set
    End Property

    Private _threshold As String
    Public Property threshold() As String
        Get
            Return _threshold
        End Get
        Set(ByVal Value As String)
            _threshold = Value
        End Set
    End Property

    Private _theme As String
    Public Property theme() As String
        Get
            Return _theme
        End Get
        Set(ByVal Value As String)
            _theme = Value
        End Set
    End Property

    Private _signature As String
    Public Property signature() As String
        Get
            Return _signature
        End Get
        Set(ByVal Value As String)
            _signature = Value
        End Set
    End Property

    Private _signature_format As String
    Public Property signature_format() As String
        Get
            Return _signature_format
        End Get
        Set(ByVal Value As String)
            _signature_format = Value
        End Set
    End Property

    Private _created As String
    Public Property created() As String
        Get
            Return _created
        End Get
        Set(ByVal Value As String)
            _created = Value
        End Set
    End Property

    Private _access As String
    Public Property access() As String
        Get
            Return _access
        End Get
        Set(ByVal Value As String)
            _access = Value
        End Set
    End Property

    Private _login As String
    Public Property login() As String
        Get
            Return _login
        End Get
        Set(ByVal Value As String)
            _login = Value
        End Set
    End Property

    Private _status As String
    Public Property status() As String
        Get
            Return _status
        End Get
        Set(ByVal Value As String)
            _status = Value
        End Set
    End Property

    Private _in_myob As String
    Public Property in_myob() As String
        Get
            Return _in_myob
        End Get
        Set(ByVal Value As String)
            _in_myob = Value
        End Set
    End Property

    Private _timezone As String
    Public Property timezone() As String
        Get
            Return _timezone
        End Get
        Set(ByVal Value As String)
            _timezone = Value
        End Set
    End Property

    Private _language As String
    Public Property language() As String
        Get
            Return _language
        End Get
        Set(ByVal Value As String)
            _language = Value
        End Set
    End Property

    Private _picture As String
    Public Property picture() As String
        Get
            Return _picture
        End Get
        Set(ByVal Value As String)
            _picture = Value
        End Set
    End Property

    Private _init As String
    Public Property init() As String
        Get
            Return _init
        End Get
        Set(ByVal Value As String)
            _init = Value
        End Set
    End Property

    Private _data As String
    Public Property data() As String
        Get
            Return _data
        End Get
        Set(ByVal Value As String)
            _data = Value
        End Set
    End Property

    Private _timezone_name As String
    Public Property timezone_name() As String
        Get
            Return _timezone_name
        End Get
        Set(ByVal Value As String)
            _timezone_name = Value
        End Set
    End Property


    Public Sub New()

        MyBase.New("users", "uid", "users", Nothing)

        MyBase._IN_MYOB_FIELD_NAME = "in_myob"


    End Sub


    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

        MyBase.Load(RecordID, Nothing)

    End Sub


    ''' <summary>
    ''' Selects users whose in_myob is not 'Y'. SQL treats a comparison with NULL as unknown, so
    ''' rows with a NULL in_myob are excluded as well. The string starts with WHERE, which getQuery
    ''' relies on when it appends AND.
    ''' </summary>
    Public Overrides Function getSearchCriteria() As String
        Return " WHERE in_myob <> 'Y' "

    End Function

    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As String
        ' With no ordering given, rows are sorted by the escaped index field, uid.
        If Ordering = "" Then
            Ordering = "ORDER BY " & SafeName(Me._INDEX_FIELD)
        End If

        Dim RetVal As String
        'added condition for Orders.open_status 21/04/2015

        Dim Order_status As String = VALRALIA_OPTIONS.ShoppingCart.Current.Sales.order_status
        ' Splits the comma-separated order_status option into pieces. Each piece is passed through
        ' clCommon.MYSQLText, wrapped in quotes and followed by a comma, e.g. two pieces give two
        ' quoted values and a trailing comma. clCommon.Chop is applied to that list before it goes
        ' into the IN clause.
        Dim arr As String() = Order_status.Split(","c)
        Order_status = ""
        For Each s As String In arr
            Order_status &= "'" & clCommon.MYSQLText(s) & "',"
        Next

        ' Keeps only users who have at least one order with a configured status. A non-empty
        ' caller criterion must already begin with WHERE, because this branch only appends AND.
        ' The status test looks at any of the user's orders, while the detail columns always come
        ' from the latest order, whatever its status.
        If strCriteria = "" Then
            strCriteria = "WHERE u.uid IN (SELECT DISTINCT uid from uc_orders WHERE order_status IN (" & clCommon.Chop(Order_status) & ")) "
        Else
            strCriteria = strCriteria & " AND u.uid IN (SELECT DISTINCT uid from uc_orders WHERE order_status IN (" & clCommon.Chop(Order_status) & ")) "
        End If


        ' Both branches build the same query apart from how the input table name is written. Each
        ' user joins only to the order whose order_id equals MAX(order_id) for that uid, i.e. the
        ' latest order, which supplies the billing and delivery columns. Countries are LEFT JOINed
        ' twice, as bc and dc, so a missing country id yields NULL names instead of dropping the
        ' user.
        If MakeSafe = True Then
            RetVal = "SELECT u.*, u.uid as user_id, bc.country_name as billing_country, dc.country_name as delivery_country, " & _
                " billing_first_name, billing_last_name, billing_phone, billing_company, billing_street1, billing_street2, billing_city, " & _
                "billing_zone, billing_postal_code, delivery_first_name, delivery_last_name, delivery_phone, delivery_company, delivery_street1, " & _
                "delivery_street2, delivery_city, delivery_zone, delivery_postal_code, primary_email FROM " & _
                _INPUT_TABLE & " AS u JOIN uc_orders AS o ON u.uid = o.uid JOIN (SELECT MAX(order_id) AS lastid FROM uc_orders GROUP BY uid) AS SubTable ON o.order_id = SubTable.lastid LEFT JOIN uc_countries AS bc ON bc.country_id = o.billing_country LEFT JOIN uc_countries AS dc ON dc.country_id = o.delivery_country " & " " & strCriteria & " " & Ordering & ";"

        Else
            RetVal = "SELECT u.*, u.uid as user_id, bc.country_name as billing_country, dc.country_name as delivery_country, " & _
                " billing_first_name, billing_last_name, billing_phone, billing_company, billing_street1, billing_street2, billing_city, " & _
                "billing_zone, billing_postal_code, delivery_first_name, delivery_last_name, delivery_phone, delivery_company, delivery_street1, " & _
                "delivery_street2, delivery_city, delivery_zone, delivery_postal_code, primary_email FROM " & _
                SafeName(_INPUT_TABLE) & " AS u JOIN uc_orders AS o ON u.uid = o.uid JOIN (SELECT MAX(order_id) AS lastid FROM uc_orders GROUP BY uid) AS SubTable ON o.order_id = SubTable.lastid LEFT JOIN uc_countries AS bc ON bc.country_id = o.billing_country LEFT JOIN uc_countries AS dc ON dc.country_id = o.delivery_country " & " " & strCriteria & " " & Ordering & ";"

        End If


        Return RetVal

    End Function

End Class

''' <summary>
''' Links between nodes and taxonomy terms. Writes go through Store, which inserts raw rows, and
''' ClearCategoryLinks, which deletes them.
''' </summary>
Public Class uc_term_node
    Inherits MYSQL_Table

    Private _nid As String
    Public Property nid() As String
        Get
            Return _nid
        End Get
        Set(ByVal Value As String)
            _nid = Value
        End Set
    End Property

    Private _vid As String
    Public Property vid() As String
        Get
            Return _vid
        End Get
        Set(ByVal Value As String)
            _vid = Value
        End Set
    End Property

    Private _tid As String
    Public Property tid() As String
        Get
            Return _tid
        End Get
        Set(ByVal Value As String)
            _tid = Value
        End Set
    End Property

    Public Sub New()
        ' vid is the index field, so base operations keyed on the index use vid rather than nid or
        ' tid.
        MyBase.New("term_node", "vid", "term_node", Nothing)

    End Sub


    Public Sub Load(Optional ByVal nid As Double = 0, Optional ByVal tid As String = "")

    End Sub

    Public Function GetRecords() As ADODB.Recordset


        ' Reads the whole table sorted by vid, the configured index field.
        Dim strSql As String = "SELECT * FROM " & Me._INPUT_TABLE & " ORDER BY " & Me._INDEX_FIELD & ";"

        Return MyBase.GetRecordset(strSql, "")

    End Function

    ''' <summary>
    ''' Deletes only links matching both the current nid and tid. Returns the result of the delete;
    ''' errors are swallowed, and the function then returns the Boolean default, False.
    ''' </summary>
    Public Function ClearCategoryLinks() As Boolean

        Try
            ' Delete existing links
            Dim strSql As String

            strSql = "DELETE FROM " & SafeName(_INPUT_TABLE) & " WHERE nid = '" & clCommon.MYSQLText(_nid) & "' AND tid = '" & clCommon.MYSQLText(_tid) & "';"
            Return Me.ExecuteSQL(strSql, False)

        Catch ex As Exception


        End Try

    End Function


    ''' <summary>
    ''' Always inserts one new row built from the current nid, vid and tid. All three parameters are
    ''' ignored, so no update or duplicate check happens here. If an exception occurs, the function
    ''' ends without a Return and yields False.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateExistingRecords As Boolean = False, Optional ByVal strSpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean

        Try
            Dim strSql As String

            strSql = "INSERT INTO " & SafeName(_OUTPUT_TABLE) & " (nid, vid, tid) VALUES ('" & clCommon.MYSQLText(_nid) & "','" & clCommon.MYSQLText(_vid) & "','" & clCommon.MYSQLText(_tid) & "');"
            Return Me.ExecuteSQL(strSql, False)

        Catch ex As Exception


        End Try

    End Function

End Class
