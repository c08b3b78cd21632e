' Wraps the shopping cart's media table, whose name is the configured table prefix plus
' virtuemart_medias, on top of the vmTable base. It looks up a media key by exact file URL. It
' also deletes the media linked to a product or a manufacturer, then clears link rows that no
' longer point at a media row. Every query uses the table and key names set in the constructor.
Imports RalleBex
Imports RalleBex.Tables
Imports UnifiedShoppingCarts
Public Class VM2_medias
    Inherits vmTable

    Public Property virtuemart_media_id As String
    Public Property virtuemart_vendor_id As String
    Public Property file_title As String
    Public Property file_description As String
    Public Property file_meta As String
    Public Property file_mimetype As String
    Public Property file_type As String
    Public Property file_url As String
    Public Property file_url_thumb As String
    Public Property file_is_product_image As String
    Public Property file_is_downloadable As String
    Public Property file_is_forSale As String
    Public Property file_params As String
    Private _shared As String
    Public Property published As String
    Public Property created_on As Nullable(Of Date)
    Public Property created_by As Integer
    Public Property modified_on As Nullable(Of Date)
    Public Property modified_by As Integer
    Public Property locked_on As Nullable(Of Date)
    Public Property locked_by As Integer

    Public Sub New()
        ' The prefixed table name is passed twice, together with the key field; the prefix is read
        ' from the connection options when the object is built.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_medias",
                                       "virtuemart_media_id",
                                       VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_medias"
                                       )

        _TRANSLATION_FIELDS = ""
        _SRC_MAPPING_FIELDS = New ArrayList
        _NAME_FIELD = "category_name"
        _IN_MYOB_FIELD_NAME = ""
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix

    End Sub

    ''' <summary>
    ''' Only RecordID reaches the base Load; UserID is not passed on.
    ''' </summary>
    Public Overloads Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
        MyBase.Load(RecordID)
    End Sub

    Public Function GetRecords() As ADODB.Recordset

        Dim strSQL As String

        ' Returns every media row, ordered by the key field, as an ADODB recordset.
        strSQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
        Return GetRecordset(strSQL)

    End Function

    Public Overloads Overrides Function GetDataRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As DataTable
        Return MyBase.GetDataRecords(strCriteria, Ordering, MakeSafe)
    End Function

    ''' <summary>
    ''' Returns the key of a row whose file_url exactly equals sFullFileName. It returns 0 when no
    ''' row matches, when the query yields nothing, or when any exception occurs.
    ''' </summary>
    Public Function GetMediaID(sFullFileName As String) As Integer
        Try

            Dim sWebPath As String = CType(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetItemOpt, RegOptions.ShoppingCartOptions.ShoppingCartOptionsItems).web_image_path.ToString.Trim

            If Left(sWebPath, 1) = "/" Then
                sWebPath = Right(sWebPath, sWebPath.Length - 1)
            End If

            If Right(sWebPath, 1) <> "/" Then
                sWebPath &= "/"
            End If

            ' Backslashes are doubled before quotes, so the quotes added by the second Replace are
            ' left alone. For example, a\b'c.jpg becomes 'a\\b''c.jpg'.
            Dim strSQL As String = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE file_url = '" & Replace(Replace(sFullFileName, "\", "\\"), "'", "''") & "'"

            Dim dtMedias As DataTable = GetDataTable(strSQL)

            If Not IsNothing(dtMedias) Then
                If dtMedias.Rows.Count > 0 Then
                    ' With no ORDER BY, if several rows share the URL, the row taken is whichever
                    ' one the database returns first.
                    Return CInt(dtMedias.Rows(0)("id"))
                End If
                Return 0
            End If

            Return 0

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Deletes the media rows linked to the product, then the link rows left pointing at missing
    ''' media. It returns False if either statement fails or an exception is thrown.
    ''' </summary>
    Public Function RemoveProductMedias(iProductID As Integer) As Boolean
        Try

            Dim bIsOk As Boolean
            Dim strSQL As String

            ' This must run before the link rows are cleared, because the subquery finds the
            ' product's media through those link rows.
            strSQL = "DELETE FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_media_id IN (SELECT virtuemart_media_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_medias WHERE  virtuemart_product_id = " & iProductID & ");"

            bIsOk = ExecuteSQL(strSQL)

            ' This removes orphaned link rows for every product, not only iProductID.
            strSQL = "DELETE FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_medias WHERE virtuemart_media_id NOT IN (SELECT virtuemart_media_id FROM " & SafeName(_INPUT_TABLE) & ") "

            ' The cleanup runs even when the first delete failed.
            If Not ExecuteSQL(strSQL) Then bIsOk = False

            Return bIsOk

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Same two-step delete as RemoveProductMedias, using the manufacturer link table.
    ''' </summary>
    Public Function RemoveManufacturerMedias(iManufacturerID As Integer) As Boolean
        Try

            Dim bIsOk As Boolean
            Dim strSQL As String

            strSQL = "DELETE FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_media_id IN (SELECT virtuemart_media_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_manufacturer_medias WHERE virtuemart_manufacturer_id = " & iManufacturerID & ");"

            bIsOk = ExecuteSQL(strSQL)

            ' This clears orphaned manufacturer link rows for all manufacturers.
            strSQL = "DELETE FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_manufacturer_medias WHERE virtuemart_media_id NOT IN (SELECT virtuemart_media_id FROM " & SafeName(_INPUT_TABLE) & ") "

            If Not ExecuteSQL(strSQL) Then bIsOk = False

            Return bIsOk

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
