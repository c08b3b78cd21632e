' Reads the VirtueMart table that links products to media items, under the configured table
' prefix, through the fields inherited from vmTable. The constructor sets the prefixed table names
' and field settings, and GetRecords and GetID both query whatever _INPUT_TABLE holds afterwards.
' GetRecords lists rows, optionally for one product, and GetID finds the index value for one
' product and media pair.
Imports RalleBex.Tables
Imports Valralia.modTransfer



Public Class VM2_ProductMedias
    Inherits vmTable

    Private _id As String
    Private _virtuemart_product_id As String
    Private _virtuemart_media_id As String
    Private _ordering As Integer

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property

    Public Property virtuemart_product_id() As String
        Get
            Return _virtuemart_product_id
        End Get
        Set(ByVal value As String)
            _virtuemart_product_id = value
        End Set
    End Property

    Public Property virtuemart_media_id() As String
        Get
            Return _virtuemart_media_id
        End Get
        Set(ByVal value As String)
            _virtuemart_media_id = value
        End Set
    End Property

    Public Property ordering() As Integer
        Get
            Return _ordering
        End Get
        Set(ByVal value As Integer)
            _ordering = value
        End Set
    End Property

    Public Sub New(Optional ByVal sInputTable As String = "virtuemart_product_medias",
                   Optional ByVal sIndexField As String = "id",
                   Optional ByVal sOutputTable As String = "virtuemart_product_medias")

        ' The configured prefix goes in front of both table arguments, so with a prefix of "jos_"
        ' the default input table becomes "jos_virtuemart_product_medias".
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sInputTable, sIndexField, VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sOutputTable, Nothing)


        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "product_medias"
        ' The input table is rebuilt here from fixed parts, so the constructor's table arguments
        ' do not change which table GetRecords and GetID query.
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "id"
        _TRANSLATION_FIELDS = ""        'used to get the translation for ther fields
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")  '= USDB field names to be mapped
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")  '= U-cart field names to be mapped
        _INDEX_FIELD = "id"
        _NAME_FIELD = "virtuemart_product_id"
        _IN_MYOB_FIELD_NAME = "" 'used when checking for existing records to transfer


    End Sub



    ' ------------------------------------------------------------------------------------------------------------------------------------------------
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

        ' With the default RecordID of 0, the string "0" is passed on, and UserID is not used.
        MyBase.Load(CStr(RecordID), Nothing)                       ' Load data and customize properties

    End Sub
    Public Overrides Function GetRecords(Optional ByVal dblItemID As String = "", Optional ByVal Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
        'set some defaults
        If Ordering = "" Then Ordering = "ORDER BY virtuemart_product_id, virtuemart_media_id"
        Dim sSQL As String
        Dim sCriteria As String = ""
        ' Doubling single quotes keeps a value such as 12'3 inside the SQL literal, and an empty
        ' dblItemID leaves out the WHERE clause so every row is returned.
        If dblItemID <> "" Then sCriteria = "WHERE virtuemart_product_id = '" & dblItemID.Replace("'", "''") & "' "


        Dim sInputTable As String = _INPUT_TABLE
        ' When MakeSafe is False, the table name goes into the SQL exactly as stored.
        If MakeSafe Then sInputTable = SafeName(_INPUT_TABLE)

        sSQL = "SELECT * FROM " & sInputTable & " " & sCriteria & " " & Ordering & ";"
        Return GetRecordset(sSQL, "")
    End Function

    Public Function GetID(iProductID As Integer, iMediaId As Integer) As Integer


        Try
            Dim sSQL As String
            ' Both IDs are Integers, so they are added to the SQL as unquoted numbers.
            sSQL = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_product_id = " & iProductID.ToString & "  AND virtuemart_media_id = " & iMediaId.ToString & " "
            Dim rsID As ADODB.Recordset
            rsID = GetRecordset(sSQL, "")
            ' Only the first matching row is read, and a result of 0 means either that no row
            ' matched or that the query raised an exception.
            If Not rsID.EOF Then
                GetID = CInt(rsID.Fields("id").Value)
                Exit Function
            Else
                GetID = 0
            End If
        Catch ex As Exception
            GetID = 0
        End Try
    End Function


End Class
