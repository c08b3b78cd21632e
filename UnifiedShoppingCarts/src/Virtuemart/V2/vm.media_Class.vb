' Maps VirtueMart media rows and looks up a media id by its stored file URL. It also removes the
' media linked to a product or a manufacturer. Each removal first deletes the media rows found
' through the link table, then deletes link rows whose media no longer exists. The table name
' comes from JOOMLA_TABLE_HEADER as it is when the object is constructed.
Imports RalleBex

Namespace Virtuemart.V2

    Partial Public Class vm_media
        Inherits Tables.vmTable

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

        Public Property published As String
        Public Property created_on As Date?
        Public Property created_by As Integer?
        Public Property modified_on As Date?
        Public Property modified_by As Integer?
        Public Property locked_on As Date?
        Public Property locked_by As Integer?

        Public Sub New()
            ' JOOMLA_TABLE_HEADER is read inside the MyBase.New arguments, before any instance
            ' exists, so it must already hold the prefix when New runs.
            MyBase.New(JOOMLA_TABLE_HEADER & "virtuemart_medias", "virtuemart_media_id", JOOMLA_TABLE_HEADER & "virtuemart_medias")
            Me._TRANSLATION_FIELDS = ""
            Me._SRC_MAPPING_FIELDS = New ArrayList
            Me._NAME_FIELD = "category_name"
            Me._IN_MYOB_FIELD_NAME = ""
            _JOOMLA_HEADER = JOOMLA_TABLE_HEADER
        End Sub

        Public Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
            MyBase.Load(RecordID)
        End Sub

        Public Function GetMediaID(sFullFileName As String, oParams As RalleBex.GEParams) As Integer
            Try

                ' Normalises the web path to have no leading slash and exactly one trailing slash;
                ' for example "/images/stories" becomes "images/stories/".
                Dim sWebPath As String = oParams.WebImagePath

                If Left(sWebPath, 1) = "/" Then
                    sWebPath = Right(sWebPath, sWebPath.Length - 1)
                End If
                If Right(sWebPath, 1) <> "/" Then
                    sWebPath = sWebPath & "/"
                End If

                ' The file URL must match file_url exactly, with backslashes and quotes escaped
                ' for the literal.
                Dim sSQL As String = "SELECT " & SafeName(Me._INDEX_FIELD) & " AS id" &
                    " FROM " & SafeName(Me._INPUT_TABLE) &
                " WHERE file_url = '" & Replace(Replace(sFullFileName, "\", "\\"), "'", "''") & "'"
                Dim dt As DataTable = GetDataTable(sSQL)
                If Not IsNothing(dt) Then
                    If dt.Rows.Count > 0 Then
                        ' The first match's id is returned; 0 means no match or a failed query, so
                        ' no real id of 0 can be told apart.
                        Return dt.Rows(0)("id")
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If

            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Order matters: the link rows are needed to find the product's media, so they are deleted
        ''' only after the media rows. The second delete removes every link row whose media is gone,
        ''' for all products, not only this one.
        ''' </summary>
        Public Function RemoveProductMedias(iProductID As Integer) As Boolean
            Dim sSQL As String
            Try
                sSQL = "DELETE FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_media_id IN (SELECT virtuemart_media_id FROM " & JOOMLA_TABLE_HEADER & "virtuemart_product_medias WHERE  virtuemart_product_id = " & iProductID & ");"
                Dim blnResult = ExecuteSQL(sSQL)
                sSQL = "DELETE FROM " & JOOMLA_TABLE_HEADER & "virtuemart_product_medias WHERE virtuemart_media_id NOT IN (SELECT virtuemart_media_id FROM " & SafeName(_INPUT_TABLE) & ") "
                ' The result is False if either statement fails; an exception also gives False.
                If Not ExecuteSQL(sSQL) Then
                    blnResult = False
                End If
                Return blnResult
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function RemoveManufacturerMedias(iManufacturerID As Integer) As Boolean

            Dim sSQL As String

            Try
                ' Same two-step order as RemoveProductMedias, but through the manufacturer link
                ' table.
                sSQL = "DELETE FROM " & SafeName(_INPUT_TABLE) & " WHERE virtuemart_media_id IN " &
                    "(SELECT virtuemart_media_id FROM " &
                    JOOMLA_TABLE_HEADER & "virtuemart_manufacturer_medias WHERE virtuemart_manufacturer_id = " & iManufacturerID & ");"
                Dim blnResult As Boolean = ExecuteSQL(sSQL)
                ' Removes manufacturer link rows left pointing at deleted media, for every
                ' manufacturer.
                sSQL = "DELETE FROM " & JOOMLA_TABLE_HEADER & "virtuemart_manufacturer_medias WHERE virtuemart_media_id NOT IN " &
                    "(SELECT virtuemart_media_id FROM " & SafeName(_INPUT_TABLE) & ") "
                If Not ExecuteSQL(sSQL) Then
                    blnResult = False
                End If
                Return blnResult
            Catch ex As Exception
                Return False
            End Try

        End Function

    End Class

End Namespace
