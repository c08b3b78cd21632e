' Maps prefixed OpenCart tables onto MYSQL_Table subclasses, one class per table. Each class
' builds its table name from a shared prefix plus a fixed suffix, and keeps that prefix in
' OPENCART_TABLE_HEADER so the sibling tables it opens use the same prefix. Departments go into
' the store through oc_category.SaveRecord: it finds an existing row by external_id, stores the
' category, then writes its description and its store link keyed by the resulting category_id.
' Customers come out through oc_customer.getItems, which loads every country and address once into
' instance dictionaries and then attaches the matching addresses to each customer row.
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports UnifiedShoppingCarts.modUnifiedMagento.clCommon

Namespace OpenCart

''' <summary>
''' Holds one row of the prefixed "address" table, keyed by address_id, with every column as a
''' String. oc_customer.LoadAddressList reads this table and copies its columns into GEAddress
''' objects.
''' </summary>
Public Class oc_address
    Inherits MYSQL_Table
    Private _address_id As String
    Private _customer_id As String
    Private _firstname As String
    Private _lastname As String
    Private _company As String
    Private _company_id As String
    Private _tax_id As String
    Private _address_1 As String
    Private _address_2 As String
    Private _city As String
    Private _postcode As String
    Private _country_id As String
    Private _zone_id As String

    Sub New(ByVal sTableHeader As String)
        ' The prefix is joined directly to the suffix, so a header of "oc_" gives "oc_address".
        ' That composed name is passed as both the first and third base argument, with address_id
        ' as the key column.
        MyBase.New(sTableHeader & "address", "address_id", sTableHeader & "address", Nothing)
        ' The header is kept so that code working from this instance can open related tables with
        ' the same prefix.
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    Public Property address_id() As String
        Get
            Return _address_id
        End Get
        Set(value As String)
            _address_id = value
        End Set
    End Property
    Public Property customer_id() As String
        Get
            Return _customer_id
        End Get
        Set(value As String)
            _customer_id = value
        End Set
    End Property
    Public Property firstname() As String
        Get
            Return _firstname
        End Get
        Set(value As String)
            _firstname = value
        End Set
    End Property
    Public Property lastname() As String
        Get
            Return _lastname
        End Get
        Set(value As String)
            _lastname = value
        End Set
    End Property
    Public Property company() As String
        Get
            Return _company
        End Get
        Set(value As String)
            _company = value
        End Set
    End Property
    Public Property company_id() As String
        Get
            Return _company_id
        End Get
        Set(value As String)
            _company_id = value
        End Set
    End Property
    Public Property tax_id() As String
        Get
            Return _tax_id
        End Get
        Set(value As String)
            _tax_id = value
        End Set
    End Property
    Public Property address_1() As String
        Get
            Return _address_1
        End Get
        Set(value As String)
            _address_1 = value
        End Set
    End Property
    Public Property address_2() As String
        Get
            Return _address_2
        End Get
        Set(value As String)
            _address_2 = value
        End Set
    End Property
    Public Property city() As String
        Get
            Return _city
        End Get
        Set(value As String)
            _city = value
        End Set
    End Property
    Public Property postcode() As String
        Get
            Return _postcode
        End Get
        Set(value As String)
            _postcode = value
        End Set
    End Property
    Public Property country_id() As String
        Get
            Return _country_id
        End Get
        Set(value As String)
            _country_id = value
        End Set
    End Property
    Public Property zone_id() As String
        Get
            Return _zone_id
        End Get
        Set(value As String)
            _zone_id = value
        End Set
    End Property

End Class

''' <summary>
''' Holds the category table keyed by category_id, plus external_id, which links a row to the
''' department's internal id. SaveRecord and the Store override coordinate writes across the
''' category, description, store-link and path tables.
''' </summary>
Public Class oc_category
    Inherits MYSQL_Table
    Private _category_id As String
    Private _image As String
    Private _parent_id As String
    Private _top As String
    Private _column As String
    Private _sort_order As String
    Private _status As String
    Private _date_added As String
    Private _date_modified As String
    Private _external_id As String

    Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "category", "category_id", sTableHeader & "category", Nothing)
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    Public Property category_id() As String
        Get
            Return _category_id
        End Get
        Set(value As String)
            _category_id = value
        End Set
    End Property
    Public Property image() As String
        Get
            Return _image
        End Get
        Set(value As String)
            _image = value
        End Set
    End Property
    Public Property parent_id() As String
        Get
            Return _parent_id
        End Get
        Set(value As String)
            _parent_id = value
        End Set
    End Property
    Public Property top() As String
        Get
            Return _top
        End Get
        Set(value As String)
            _top = value
        End Set
    End Property
    Public Property column() As String
        Get
            Return _column
        End Get
        Set(value As String)
            _column = value
        End Set
    End Property
    Public Property sort_order() As String
        Get
            Return _sort_order
        End Get
        Set(value As String)
            _sort_order = value
        End Set
    End Property
    Public Property status() As String
        Get
            Return _status
        End Get
        Set(value As String)
            _status = value
        End Set
    End Property
    Public Property date_added() As String
        Get
            Return _date_added
        End Get
        Set(value As String)
            _date_added = value
        End Set
    End Property
    Public Property date_modified() As String
        Get
            Return _date_modified
        End Get
        Set(value As String)
            _date_modified = value
        End Set
    End Property
    Public Property external_id() As String
        Get
            Return _external_id
        End Get
        Set(value As String)
            _external_id = value
        End Set
    End Property
    ''' <summary>
    ''' Only RecordID is forwarded to the base Load; UserID is accepted but not used.
    ''' </summary>
    Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

        MyBase.Load(RecordID)

    End Sub
    ''' <summary>
    '''     Determine the record ID of a record with a given External ID
    ''' </summary>
    ''' <param name="sExternalID">
    ''' </param>
    ''' <returns>
    ''' Integer
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetRecordID(ByVal sExternalID As String) As Integer
        ' Returns 0 when nothing matches or when the table is Nothing. Errors are passed on to
        ' the caller. When several rows share the
        ' external_id, the first one returned wins.
        Try

            Dim SQL As String

            ' Backslashes are doubled before quotes are doubled, so the order matters. For
            ' example, a\'b first becomes a\\'b and then a\\''b. Inside the quoted MySQL literal
            ' that reads as a literal backslash followed by a literal quote, so the comparison
            ' uses the original text.
            SQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id " &
                  "FROM " & SafeName(_INPUT_TABLE) &
                  " WHERE `external_id` = '" & Replace(Replace(sExternalID, "\", "\\"), "'", "''") & "';"

            Dim dR As DataTable
            dR = Me.GetDataTable(SQL)
            If Not IsNothing(dR) Then
                For Each dRow As DataRow In dR.Rows
                    ' The row's id is converted to Integer on return. A value that cannot convert
                    ' raises an exception, which the Catch passes on.
                    Return dRow.Item("id")
                Next
                Return 0
            End If
            Return 0

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads every category row, because the criteria are empty, and wraps each one in a
    ''' GEOCDepartment. Rows that LoadDataRow rejects are dropped. oParams and _LogErrors are not
    ''' read. Any exception returns Nothing rather than an empty list, so callers must check for
    ''' Nothing.
    ''' </summary>
    Function getItems(ByVal oParams As GEItemParams, ByRef _LogErrors As clsErrorLogging) As List(Of GEDepartment)
        Try
            Dim colDepartments As New List(Of GEDepartment)


            Dim dt As DataTable = Me.GetDataRecords("", "", True)

            For Each dRow As DataRow In dt.Rows
                Dim oDepartment As New GEOCDepartment
                If oDepartment.LoadDataRow(dRow) Then
                    ' The raw status column value is assigned to isActiveField through implicit
                    ' conversion.
                    oDepartment.isActiveField = dRow("status")
                    colDepartments.Add(oDepartment)
                End If
            Next
            Return colDepartments
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Inserts or updates one department as a category. It returns True when an existing category
    ''' is skipped under the skip option. A failure to store the category itself logs a Major error
    ''' and returns False at once. Failures in the description or store-link steps log Critical
    ''' errors and set the result to False, but the remaining steps still run. The bNewRecord
    ''' argument is overwritten by the lookup, so the caller's value has no effect.
    ''' </summary>
    Function SaveRecord(ByVal grDepartment As GEDepartment, bNewRecord As Boolean, ByVal oParams As GEDepartmentParams, ByRef _LogErrors As clsErrorLogging) As Boolean

        Try
            ' The function name serves as the result variable. Later steps can only turn it to
            ' False, and the Return at the end hands it back.
            SaveRecord = True
            Dim OCCategory As New oc_category(OPENCART_TABLE_HEADER)
            Dim OCCategoryDescription As New oc_category_description(OPENCART_TABLE_HEADER)
            Dim OCCategoryStore As New oc_category_store(OPENCART_TABLE_HEADER)

            Dim bUpdateDuplicates As Boolean = False
            ' When ExistingCategories is Nothing, bUpdateDuplicates stays False, so categories
            ' that already exist are skipped.
            If Not IsNothing(oParams.ExistingCategories) Then
                'They specify how they handle ID collisions. Basically one pick select or Update. I changed the enumeration so 0 means update and 1 means skip.
                'Then we convert the 0 based enum to a boolean value. BTW I know you asked for a boolean based enumeration. 
                'But you could add all kinds of complexity there which I was trying to avoid.
                bUpdateDuplicates = CBool(oParams.ExistingCategories = ExistingCategoryOptions.Overwrite)
            End If
            With OCCategory
                'The internalID is the link from USDB to the other entity. 
                ._ConnectedDatabase = Me._ConnectedDatabase
                ' GetRecordID returns an Integer that is stored into the String field. With no
                ' match it returns 0, so the field becomes "0".
                ._category_id = .GetRecordID(grDepartment.internalIdField)
                ' A category_id of "0" compares as 0 <= 0, so a department with no matching
                ' external_id is treated as new. A found id such as "42" makes it an existing
                ' record.
                bNewRecord = .category_id <= 0
                ' Skipping returns before anything is written, so the description and store link
                ' of an existing category are also left as they are.
                If bNewRecord = False And bUpdateDuplicates = False Then
                    'We will skip updating a record if the option "existing fields specifies to skip"
                    Return True
                End If
                'This code is simply to set the defaults for opencart
                If bNewRecord Then
                    ' These OpenCart defaults are set only when no matching row was found. For an
                    ' existing category these properties stay unassigned on this fresh object.
                    .parent_id = 0
                    .date_added = clCommon.MYSQLDateTime(Now)
                    .date_modified = .date_added
                    .status = 1
                End If
                ' external_id is written on every save, so the next lookup with the same internal
                ' id finds this row.
                ._external_id = grDepartment.internalIdField
            End With
            ' The overridden Store also writes the category_path row. Every later step reads
            ' OCCategory.category_id as the key to link on.
            If OCCategory.Store(False) Then
                With OCCategoryDescription

                    ._ConnectedDatabase = Me._ConnectedDatabase
                    ' The String category_id converts to the Integer parameter. A result of 0
                    ' means no description row exists yet for this category.
                    .id = .GetRecordID(OCCategory.category_id)
                    .category_id = OCCategory.category_id
                    ' Only language 1 gets a description. The lookup above matches on category_id
                    ' alone and does not filter by language.
                    .language_id = 1
                    .name = grDepartment.displayNameField.Trim
                    ' meta_title is seeded from the trimmed name only for new categories. On
                    ' updates it is left unassigned here.
                    If bNewRecord Then .meta_title = .name
                    ' This save passes True as the first Store argument, unlike the category and
                    ' store-link saves, which pass False.
                    If Not .Store(True) Then
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Ushop_Error_Critical, "Error saving category", "Name: (" & grDepartment.displayNameField & ")")
                        SaveRecord = False
                    End If
                End With

                With OCCategoryStore
                    ._ConnectedDatabase = Me._ConnectedDatabase
                    ' A store link is created only when none exists for the category, so repeated
                    ' saves do not add more links. store_id is never assigned in this method.
                    If (.GetRecordID(OCCategory.category_id) = 0) Then
                        .category_id = OCCategory.category_id
                        'Update the reference record in order to get the reference number (providing autonumber)
                        If Not .Store(False) Then
                            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Ushop_Error_Critical, "Error saving category to store link", "Name: " & grDepartment.displayNameField & ")")
                            SaveRecord = False
                        End If
                    End If
                End With
            Else
                ' When the category row itself cannot be stored, neither the description nor the
                ' store link is attempted.
                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Ushop_Error_Major, "Unable to add Department", "Name: " & grDepartment.displayNameField & "")
                Return False
            End If

            Return SaveRecord


        Catch ex As Exception
            ' Any exception is logged along with its details and gives False. Rows already stored
            ' by earlier steps are not undone.
            _LogErrors.AddGenericErrorOld(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Ushop_Error_Major, "Unhandled Error ", "Name: " & grDepartment.displayNameField)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the base Store, and only when that succeeds inserts a category_path row that pairs the
    ''' category with itself. The result is the SQL execution outcome, so a path failure reports
    ''' False even though the category row was saved. Any exception returns False.
    ''' </summary>
    Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False,
                             Optional SpecifiedKeyValue As String = "",
                             Optional SaveParent As Boolean = False) As Boolean
        Try


            'we do this because we want to know if the row was inserted or updated.
            Dim bNewRow As Boolean = _category_id <= 0


            Store = MyBase.Store(bolUpdateDuplicates,
                                 SpecifiedKeyValue:=SpecifiedKeyValue,
                                SaveParent:=SaveParent)

            If Store Then
                ' With header "oc_" and category_id 7 this builds INSERT INTO oc_category_path
                ' (category_id, path_id) VALUES (7,7) ON DUPLICATE KEY UPDATE level = level.
                ' Because of the no-op update clause, saving an existing category again does not
                ' fail on the path insert.
                Dim SQL =
                  "INSERT INTO " & OPENCART_TABLE_HEADER &
                  "category_path (category_id, path_id) VALUES (" & category_id & "," & category_id & ") ON DUPLICATE KEY UPDATE level = level;"
                Store = ExecuteSQL(SQL)
            End If

            Return Store

        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
''' <summary>
''' Holds the category_description table keyed by its own id column. SaveRecord finds the row for a
''' category through GetRecordID and then stores it.
''' </summary>
Public Class oc_category_description
    Inherits MYSQL_Table
    Private _id As String
    Private _category_id As String
    Private _language_id As String
    Private _name As String
    Private _description As String
    Private _meta_title As String
    Private _meta_description As String
    Private _meta_keyword As String

    Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "category_description", "id", sTableHeader & "category_description", Nothing)
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property
    Public Property category_id() As String
        Get
            Return _category_id
        End Get
        Set(value As String)
            _category_id = value
        End Set
    End Property
    Public Property language_id() As String
        Get
            Return _language_id
        End Get
        Set(value As String)
            _language_id = value
        End Set
    End Property
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property
    Public Property description() As String
        Get
            Return _description
        End Get
        Set(value As String)
            _description = value
        End Set
    End Property
    Public Property meta_title() As String
        Get
            Return _meta_title
        End Get
        Set(value As String)
            _meta_title = value
        End Set
    End Property
    Public Property meta_description() As String
        Get
            Return _meta_description
        End Get
        Set(value As String)
            _meta_description = value
        End Set
    End Property
    Public Property meta_keyword() As String
        Get
            Return _meta_keyword
        End Get
        Set(value As String)
            _meta_keyword = value
        End Set
    End Property


    ''' <summary>
    ''' Runs an ADODB query and returns the id of the first row for the category, or 0 when the
    ''' recordset is at EOF. The Integer parameter is concatenated into the SQL without quotes.
    ''' </summary>
    Public Function GetRecordID(ByVal Category_ID As Integer) As Integer


        Dim SQL As String
        SQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id " &
              "FROM " & SafeName(_INPUT_TABLE) &
              " WHERE category_id = " & Category_ID & ";"
        Dim rst As ADODB.Recordset
        rst = GetRecordset(SQL)
        If Not rst.EOF Then
            Return rst.Fields("id").Value
        Else
            Return 0
        End If
    End Function
End Class
''' <summary>
''' Holds the category_path table keyed by id. oc_category.Store writes this table with raw SQL
''' rather than through this class.
''' </summary>
Public Class oc_category_path
    Inherits MYSQL_Table
    Private _id As String
    Private _category_id As String
    Private _path_id As String

    Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "category_path", "id", sTableHeader & "category_path", Nothing)
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property
    Public Property category_id() As String
        Get
            Return _category_id
        End Get
        Set(value As String)
            _category_id = value
        End Set
    End Property
    Public Property path_id() As String
        Get
            Return _path_id
        End Get
        Set(value As String)
            _path_id = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same first-row-or-0 lookup by category_id as the description table.
    ''' </summary>
    Public Function GetRecordID(ByVal Category_ID As Integer) As Integer


        Dim SQL As String
        SQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id " &
              "FROM " & SafeName(_INPUT_TABLE) &
              " WHERE category_id = " & Category_ID & ";"
        Dim rst As ADODB.Recordset
        rst = GetRecordset(SQL)
        If Not rst.EOF Then
            Return rst.Fields("id").Value
        Else
            Return 0
        End If
    End Function
End Class
''' <summary>
''' Holds the category_to_store link table keyed by id. SaveRecord uses its GetRecordID to decide
''' whether a link must be created.
''' </summary>
Public Class oc_category_store
    Inherits MYSQL_Table
    Private _id As String
    Private _category_id As String
    Private _store_id As String

    Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "category_to_store", "id", sTableHeader & "category_to_store", Nothing)
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property
    Public Property category_id() As String
        Get
            Return _category_id
        End Get
        Set(value As String)
            _category_id = value
        End Set
    End Property
    Public Property store_id() As String
        Get
            Return _store_id
        End Get
        Set(value As String)
            _store_id = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the id of the first link row for the category, or 0 when there is none. A result of
    ''' 0 is what triggers creating a link in SaveRecord.
    ''' </summary>
    Public Function GetRecordID(ByVal Category_ID As Integer) As Integer


        Dim SQL As String

        SQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id " &
              "FROM " & SafeName(_INPUT_TABLE) &
              " WHERE category_id = " & Category_ID & ";"


        Dim rst As ADODB.Recordset
        rst = GetRecordset(SQL)
        If Not rst.EOF Then
            Return rst.Fields("id").Value
        Else
            Return 0
        End If
    End Function
End Class
''' <summary>
''' Holds the country table with nullable typed fields. oc_customer.LoadCountryList reads its
''' country_id and name columns into an id-to-name dictionary.
''' </summary>
Public Class oc_country
    Inherits MYSQL_Table
    Private _country_id As Integer?
    Private _name As String
    Private _iso_code_2 As String
    Private _iso_code_3 As String
    Private _address_format As String
    Private _postcode_required As Boolean?
    Private _status As Boolean?

    Sub New(ByVal sTableHeader As String)
        MyBase.New(sTableHeader & "country", "country_id", sTableHeader & "country", Nothing)
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    Public Property country_id() As Integer?
        Get
            Return _country_id
        End Get
        Set(value As Integer?)
            _country_id = value
        End Set
    End Property
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property
    Public Property iso_code_2() As String
        Get
            Return _iso_code_2
        End Get
        Set(value As String)
            _iso_code_2 = value
        End Set
    End Property
    Public Property iso_code_3() As String
        Get
            Return _iso_code_3
        End Get
        Set(value As String)
            _iso_code_3 = value
        End Set
    End Property
    Public Property address_format() As String
        Get
            Return _address_format
        End Get
        Set(value As String)
            _address_format = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the nullable Boolean as text. Reading it while it is unset throws
    ''' InvalidOperationException from .Value. Setting it uses CBool, so "True" or "1" gives True,
    ''' "0" gives False, and text that is not Boolean or numeric throws InvalidCastException.
    ''' </summary>
    Public Property postcode_required() As String
        Get
            Return CStr(_postcode_required.Value)
        End Get
        Set(value As String)
            _postcode_required = CBool(value)
        End Set
    End Property
    ''' <summary>
    ''' Works the same way as postcode_required: the getter needs a stored value, and the setter
    ''' parses the text with CBool.
    ''' </summary>
    Public Property status() As String
        Get
            Return CStr(_status.Value)
        End Get
        Set(value As String)
            _status = CBool(value)
        End Set
    End Property


End Class
''' <summary>
''' Holds the customer table plus three lookup caches that last as long as the instance. Each cache
''' is filled the first time getAddresses runs and is never refreshed, so every getItems call on one
''' instance reuses the same country and address data.
''' </summary>
Public Class oc_customer
    Inherits MYSQL_Table
    ''' <summary>
    ''' Maps country_id to country name. LoadAddressList uses it to fill in GEAddress.country_name.
    ''' </summary>
    Protected CountryList As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Holds every address, keyed by its address_id as text.
    ''' </summary>
    Protected AddressList As Dictionary(Of String, GEAddress)
    ''' <summary>
    ''' Maps each address_id to the customer_id that owns it. getAddresses uses it to choose which
    ''' addresses belong to a customer.
    ''' </summary>
    Protected AddressToCustomer As Dictionary(Of Integer, Integer)
    Private _customer_id As String
    Private _store_id As String
    Private _firstname As String
    Private _lastname As String
    Private _email As String
    Private _telephone As String
    Private _fax As String
    Private _password As String
    Private _cart As String
    Private _wishlist As String
    Private _newsletter As String
    Private _address_id As String
    Private _customer_group_id As String
    Private _ip As String
    Private _status As String
    Private _approved As String
    Private _token As String
    Private _date_added As Date?
    Private _external_id As String

    Sub New(ByVal sTableHeader As String)

        MyBase.New(sTableHeader & "customer", "customer_id", sTableHeader & "customer", Nothing)
        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    Public Property customer_id() As String
        Get
            Return _customer_id
        End Get
        Set(value As String)
            _customer_id = value
        End Set
    End Property
    Public Property store_id() As String
        Get
            Return _store_id
        End Get
        Set(value As String)
            _store_id = value
        End Set
    End Property
    Public Property firstname() As String
        Get
            Return _firstname
        End Get
        Set(value As String)
            _firstname = value
        End Set
    End Property
    Public Property lastname() As String
        Get
            Return _lastname
        End Get
        Set(value As String)
            _lastname = value
        End Set
    End Property
    Public Property email() As String
        Get
            Return _email
        End Get
        Set(value As String)
            _email = value
        End Set
    End Property
    Public Property telephone() As String
        Get
            Return _telephone
        End Get
        Set(value As String)
            _telephone = value
        End Set
    End Property
    Public Property fax() As String
        Get
            Return _fax
        End Get
        Set(value As String)
            _fax = value
        End Set
    End Property
    Public Property password() As String
        Get
            Return _password
        End Get
        Set(value As String)
            _password = value
        End Set
    End Property
    Public Property cart() As String
        Get
            Return _cart
        End Get
        Set(value As String)
            _cart = value
        End Set
    End Property
    Public Property wishlist() As String
        Get
            Return _wishlist
        End Get
        Set(value As String)
            _wishlist = value
        End Set
    End Property
    Public Property newsletter() As String
        Get
            Return _newsletter
        End Get
        Set(value As String)
            _newsletter = value
        End Set
    End Property
    Public Property address_id() As String
        Get
            Return _address_id
        End Get
        Set(value As String)
            _address_id = value
        End Set
    End Property
    Public Property customer_group_id() As String
        Get
            Return _customer_group_id
        End Get
        Set(value As String)
            _customer_group_id = value
        End Set
    End Property
    Public Property ip() As String
        Get
            Return _ip
        End Get
        Set(value As String)
            _ip = value
        End Set
    End Property
    Public Property status() As String
        Get
            Return _status
        End Get
        Set(value As String)
            _status = value
        End Set
    End Property
    Public Property approved() As String
        Get
            Return _approved
        End Get
        Set(value As String)
            _approved = value
        End Set
    End Property
    Public Property token() As String
        Get
            Return _token
        End Get
        Set(value As String)
            _token = value
        End Set
    End Property
    Public Property date_added As Date?
        Get
            Return _date_added
        End Get
        Set(value As Date?)
            _date_added = value
        End Set
    End Property

    Public Property external_id() As String
        Get
            Return _external_id
        End Get
        Set(value As String)
            _external_id = value
        End Set
    End Property
    ''' <summary>
    ''' Loads the customer rows that match oParams.getSQLCriteria and fills each one with its
    ''' addresses. Rows that LoadDataRow rejects are skipped. Any exception, including one raised
    ''' while attaching addresses, returns Nothing for the whole call.
    ''' </summary>
    Public Function getItems(ByVal oParams As GECustomerParams, ByRef _LogErrors As clsErrorLogging) As List(Of GECustomerEntity)
        Try
            Dim colCustomers As New List(Of GECustomerEntity)


            Dim dt As DataTable = Me.GetDataRecords(oParams.getSQLCriteria, "", True)

            For Each dRow As DataRow In dt.Rows
                Dim geCustomer As New GEOCCustomer
                If geCustomer.LoadDataRow(dRow) Then
                    ' Only a company name of Nothing marks an individual, so an empty-string
                    ' company still counts as a business.
                    geCustomer.is_individual = IsNothing(geCustomer.company_name)
                    ' The customer's address_id column is the default address. It is passed as an
                    ' Integer and becomes the billing address.
                    getAddresses(geCustomer, dRow("address_id"))
                    colCustomers.Add(geCustomer)
                End If


            Next

            Return colCustomers
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Scans every cached address for each customer, so the work grows with customers times
    ''' addresses. For example, if customer 5 has default address 12 and also owns address 13, then
    ''' 12 becomes billing_address and 13 goes into shipping_addresses. An exception returns False.
    ''' </summary>
    Protected Overridable Function getAddresses(ByRef clCustomer As GECustomerEntity, ByVal iDefaultAddressID As Integer) As Boolean
        Try

            ' Countries must be loaded before addresses, because LoadAddressList reads CountryList
            ' to fill in country names.
            If IsNothing(CountryList) Then LoadCountryList()
            If IsNothing(AddressList) Then LoadAddressList()
            ' The shipping list is replaced on each call, so calling this twice for one customer
            ' does not double its addresses.
            clCustomer.shipping_addresses = New List(Of GEAddress)

            For Each kvAddress In AddressList
                ' The lookup is by the address's id and gives the owning customer id, which is
                ' then compared with this customer's internal_id.
                If AddressToCustomer(kvAddress.Value.internal_id) = clCustomer.internal_id Then
                    If kvAddress.Value.internal_id = iDefaultAddressID Then
                        clCustomer.billing_address = kvAddress.Value
                    Else
                        clCustomer.shipping_addresses.Add(kvAddress.Value)
                    End If
                End If
            Next

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills CountryList from all country rows. If the query returns Nothing, CountryList stays
    ''' Nothing and the method still returns True, so the next getAddresses call tries again. A
    ''' repeated country_id makes Add throw, which leaves a partly filled dictionary and returns
    ''' False.
    ''' </summary>
    Protected Function LoadCountryList() As Boolean
        Try

            Dim oCountries As New oc_country(OPENCART_TABLE_HEADER)
            oCountries._ConnectedDatabase = Me._ConnectedDatabase

            Dim dR = oCountries.GetDataRecords
            If Not IsNothing(dR) Then
                ' The dictionary is created only after the query succeeds. That is why a failed
                ' load stays Nothing and can be retried.
                CountryList = New Dictionary(Of Integer, String)

                For Each row As DataRow In dR.Rows
                    CountryList.Add(row("country_id"), row("name"))
                Next
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    Protected Function LoadAddressList() As Boolean
        Try
            ' Both dictionaries are created before the query runs. If the load fails they stay
            ' non-Nothing and empty, so getAddresses will not reload them and finds no addresses.
            AddressList = New Dictionary(Of String, GEAddress)
            AddressToCustomer = New Dictionary(Of Integer, Integer)
            Dim oCustomerAddresses As New oc_address(OPENCART_TABLE_HEADER)
            oCustomerAddresses._ConnectedDatabase = Me._ConnectedDatabase
            Dim dR = oCustomerAddresses.GetDataRecords
            If IsNothing(dR) Then Return False

            For Each row As DataRow In dR.Rows
                Dim geo As New GEAddress
                With geo
                    .internal_id = row("address_id")
                    .address_line_1 = row("address_1")
                    .address_line_2 = row("address_2")
                    .city_name = row("city")
                    .post_code = row("postcode")
                    ' Val reads the leading number of the text. For example, "222" gives 222,
                    ' "12abc" gives 12, and an empty string gives 0.
                    .country_id = Val(row("country_id"))
                    ' The attention name comes only from firstname, trimmed. Going through
                    ' ToString turns a DBNull into an empty string.
                    .attn_name = Trim(row("firstname").ToString)
                    ' A country_id missing from CountryList leaves country_name unset, and the
                    ' loop goes on with the rest of the addresses.
                    If Not IsNothing(CountryList) AndAlso CountryList.ContainsKey(geo.country_id) Then geo.country_name = CountryList(geo.country_id)
                End With
                ' AddressList is keyed by the address id as a String, while AddressToCustomer uses
                ' the same id as an Integer. A repeated address_id makes Add throw and ends the
                ' load with False.
                AddressList.Add(geo.internal_id, geo)
                AddressToCustomer.Add(geo.internal_id, row("customer_id"))
            Next

        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

End Namespace
