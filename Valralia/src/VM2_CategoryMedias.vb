' Wraps the Virtuemart table that links categories to media items, with the table name built from
' the configured Virtuemart table prefix. The constructor fixes the table names, the index field
' and the name field, so the connection options must be ready before an instance is created. Load
' reads one row by its numeric id through the base class. GetRecords returns the link rows as an
' ADODB recordset, filtered by category when one is given. GetID finds the key of the link row for
' one category and media pair.
Imports System.Data
Imports ADODB
Imports MYOB.AccountRight.SDK.Services.Contact

Public Class VM2_CategoryMedias
    Inherits RalleBex.Tables.vmTable

#Region "Fields"

    ' /////////////////////////////////////////////////////////////////////
    'our fields which maps to our database fields
    ' /////////////////////////////////////////////////////////////////////

    Private _id As String
    Private _virtuemart_category_id As String
    Private _virtuemart_media_id As String
    Private _ordering As Integer

#End Region

#Region "Properties"

    Public Property id() As String
        Get
            Return (_id)
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property
    Public Property virtuemart_category_id() As String
        Get
            Return (_virtuemart_category_id)
        End Get
        Set(ByVal Value As String)
            ' /////////////////////////////////////////////////////////////////////
            _virtuemart_category_id = Value
        End Set
    End Property
    Public Property virtuemart_media_id() As String
        Get
            Return (_virtuemart_media_id)
        End Get
        Set(ByVal Value As String)
            ' /////////////////////////////////////////////////////////////////////
            _virtuemart_media_id = Value
        End Set
    End Property
    ''' <summary>
    ''' The backing field is an Integer, so a string set here is converted by Visual Basic ("3"
    ''' becomes 3), and a non-numeric string throws on assignment.
    ''' </summary>
    Public Property ordering() As String
        Get
            Return (_ordering)
        End Get
        Set(ByVal Value As String)
            ' /////////////////////////////////////////////////////////////////////
            _ordering = Value
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' The arguments reach only the base constructor, each table name with the prefix in front; the
    ''' body then rebuilds _INPUT_TABLE and _OUTPUT_TABLE from the prefix and fixed names.
    ''' </summary>
    Public Sub New(Optional sInputTable As String = "virtuemart_category_medias",
                   Optional sIndexField As String = "id",
                   Optional sOutputTable As String = "virtuemart_category_medias")

        ' /////////////////////////////////////////////////////////////////////////////
        MyBase.New(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sInputTable, sIndexField, modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sOutputTable, Nothing)
        ' /////////////////////////////////////////////////////////////////////////////
        ' set  master table 
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "category_medias"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        'set table options
        _INDEX_FIELD = "id" 'db key field (normally id)
        ' Each mapping list holds one empty string, not zero entries.
        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")

        ' set our base fields
        _INDEX_FIELD = "id"
        _NAME_FIELD = "virtuemart_category_id"
        _IN_MYOB_FIELD_NAME = ""

    End Sub

    ''' <summary>
    ''' The Double id becomes the string key for the base Load, so 15 is passed as "15"; UserID is
    ''' not used.
    ''' </summary>
    Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub

    Overrides Function GetRecords(Optional ByVal dCategoryID As String = "", Optional ByVal Ordering As String = "", Optional MakeSafe As Boolean = True) As Recordset
        ' An empty Ordering falls back to sorting by category, then by media.
        If Ordering = "" Then Ordering = "ORDER BY virtuemart_category_id, virtuemart_media_id"

        Dim sSQL As String, sWhere As String = ""

        ' Single quotes are doubled so the category value stays inside its SQL string literal;
        ' with no category there is no WHERE clause and every row is returned.
        If dCategoryID <> "" Then sWhere = "WHERE virtuemart_category_id = '" & dCategoryID.Replace("'", "''") & "' "

        Dim _SafeName = _INPUT_TABLE

        ' With MakeSafe False the table name goes into the SQL unchanged, without SafeName.
        If MakeSafe Then
            _SafeName = SafeName(_INPUT_TABLE)
        End If

        ' Ordering is appended verbatim, so a caller must include the ORDER BY keywords itself;
        ' for category "7" and the default ordering this gives SELECT * FROM <table> WHERE
        ' virtuemart_category_id = '7' ORDER BY virtuemart_category_id, virtuemart_media_id;
        sSQL = "SELECT * FROM " & _SafeName & " " & sWhere & " " & Ordering & ";"


        Return GetRecordset(sSQL, "")

    End Function
    Public Function GetID(ByVal iCategoryID As Integer, ByVal iMediaId As Integer) As Integer

        Try
            Dim sSQL As String
            ' Both ids are Integers, so they go into the SQL as plain numbers without quoting.
            sSQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_category_id = " & iCategoryID.ToString & "  AND virtuemart_media_id = " & iMediaId.ToString & " "

            Dim oTable As DataTable = GetDataTable(sSQL)

            If IsNothing(oTable) = False Then
                ' The first matching row wins, and its id is converted to Integer on return; no
                ' match gives 0.
                If oTable.Rows.Count > 0 Then Return (oTable.Rows(0)("id"))
                Return 0
            End If

        Catch ex As Exception
            ' Any failure in the query or the conversion gives 0, the same value as not found.
            Return (0)
        End Try


    End Function

#End Region
End Class
