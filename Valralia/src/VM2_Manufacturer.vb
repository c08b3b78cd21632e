' Maps manufacturer rows and custom-field definitions in a Joomla MySQL database onto table
' objects that the transfer code loads and saves. A manufacturer is split across a main table and
' an _en_gb language table. Store first saves the main row through the base class, then writes the
' language row through the nested VM2_Manufacturer_EN_GB and makes its key match, removing a newly
' inserted main row if the language save fails. CreateMediaLink and CreateExtraLinks add related
' rows keyed by a manufacturer id: an image media row with its link row, and up to five URL rows
' read from a NetSuite custom record. VM2_Customs is a separate wrapper for the customs table that
' lists rows in key order and looks up Joomla extension ids by element name. Table names carry the
' configured table prefix, which is read from the shared transfer options whenever a constructor
' or query needs it.
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.Web
Imports RalleBex.Tables
Imports RalleBex.com.netsuite.webservices
Imports UnifiedShoppingCarts.Virtuemart.V2

''' <summary>
''' Wraps the main manufacturers table; the name, description, URL, slug and meta text are kept in
''' the language table and written by Store.
''' </summary>
Public Class VM2_Manufacturer : Inherits VMManufacturer
#Region "Properties"
    ''' <summary>
    ''' Backs both virtuemart_manufacturer_id and the overridden manufacturer_id, so setting either
    ''' one changes the other. It is held as a string but compared with a number in Store.
    ''' </summary>
    Protected _virtuemart_manufacturer_id As String
    Protected _virtuemart_manufacturercategories_id As String
    Protected _hits As Integer
    Protected _created_on As Date?
    Protected _created_by As Integer
    Protected _modified_on As Date?
    Protected _modified_by As Integer
    Protected _locked_on As Date?
    Protected _locked_by As Integer
    ''' <summary>
    ''' Store copies this and the meta and title fields onto the language row but copies back only
    ''' name, description and slug afterwards.
    ''' </summary>
    Protected _mf_subtitle As String
    Private _metadesc As String
    Private _metakey As String
    Private _customtitle As String
    ''' <summary>
    ''' Only held in memory by the property below; setExternalID writes the external_id column with
    ''' its own UPDATE instead.
    ''' </summary>
    Private _external_id As Integer
    Public Property virtuemart_manufacturer_id As String
        Get
            Return _virtuemart_manufacturer_id
        End Get
        Set(value As String)
            _virtuemart_manufacturer_id = value
        End Set
    End Property


    Public Property virtuemart_manufacturercategories_id As String
        Get
            Return _virtuemart_manufacturercategories_id
        End Get
        Set(value As String)
            _virtuemart_manufacturercategories_id = value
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


    ''' <summary>
    ''' Reads and writes the base class's _published field; publish below exposes the same field as
    ''' a Y/N flag.
    ''' </summary>
    Public Overrides Property published As String
        Get
            Return _published
        End Get
        Set(value As String)
            _published = value
        End Set
    End Property


    Public Property created_on As Date?
        Get
            Return _created_on
        End Get
        Set(value As Date?)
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


    Public Property modified_on As Date?
        Get
            Return _modified_on
        End Get
        Set(value As Date?)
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


    Public Property locked_on As Date?
        Get
            Return _locked_on
        End Get
        Set(value As Date?)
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


    Public Property external_id As Integer
        Get
            Return _external_id
        End Get
        Set(value As Integer)
            _external_id = value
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
    Public Property mf_subtitle As String
        Get
            Return _mf_subtitle
        End Get
        Set(value As String)
            _mf_subtitle = value
        End Set
    End Property
    ''' <summary>
    ''' Overrides the base key property to use the same field as virtuemart_manufacturer_id, so
    ''' base-class code that reads manufacturer_id sees this table's key.
    ''' </summary>
    Public Overrides Property manufacturer_id As String
        Get
            Return _virtuemart_manufacturer_id
        End Get
        Set(value As String)
            _virtuemart_manufacturer_id = value
        End Set
    End Property
    ''' <summary>
    ''' Gets "Y" when _published is above 0 and "N" otherwise. The setter stores 1 only for a
    ''' trimmed, case-insensitive "Y": " y " gives 1, while "yes" gives 0. Nothing throws in ToUpper
    ''' and lands in the Catch, which also stores 0.
    ''' </summary>
    Public Property publish As String
        Get
            If _published > 0 Then
                Return "Y"
            Else
                Return "N"
            End If
        End Get
        Set(value As String)
            Try
                If (value.ToUpper.Trim = "Y") Then
                    _published = 1
                Else
                    _published = 0
                End If

            Catch ex As Exception
                _published = 0
            End Try

        End Set
    End Property
#End Region
#Region "Transfer Tables"
    ''' <summary>
    ''' Input and output are the same table, named _JOOMLA_HEADER plus "virtuemart_" plus
    ''' "manufacturers". The mapping lists pair source cdate with destination c_date and source
    ''' shared with field_shared.
    ''' </summary>
    Sub New()
        MyBase.New("virtuemart_manufacturers", "virtuemart_manufacturer_id", "virtuemart_manufacturers")
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "manufacturers"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE

        _INDEX_FIELD = "virtuemart_manufacturer_id"

        _TRANSLATION_FIELDS = ""

        _SRC_MAPPING_FIELDS = New ArrayList From {"cdate", "shared"}
        'My SQL fieldName does not match destination Field name
        _DEST_MAPPING_FIELDS = New ArrayList From {"c_date", "field_shared"}

        _NAME_FIELD = "mf_name"
        _IN_MYOB_FIELD_NAME = ""
    End Sub

    ''' <summary>
    ''' Looks up the language table (the input table name with "_en_gb" appended) by exact name and
    ''' returns the first matching id. It returns 0 when there is no row, the table comes back as
    ''' Nothing, the id is not numeric (Val gives 0), or any error occurs, so 0 cannot tell "not
    ''' found" apart from a failure. The name is passed through clCommon.MYSQLText before it is
    ''' quoted.
    ''' </summary>
    Function getID(ByVal sName As String) As Integer
        Try
            Dim SQL As String = "SELECT " & _INDEX_FIELD & " AS  id FROM " & _INPUT_TABLE & "_en_gb WHERE " & _NAME_FIELD & " = '" & clCommon.MYSQLText(sName) & "';"
            Dim dt As DataTable = GetDataTable(SQL)
            Return If(Not (IsNothing(dt)) AndAlso dt.Rows.Count > 0, Val(dt.Rows(0).Item("id").ToString), 0)
        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Inner-joins the main and language tables, so manufacturers with no _en_gb row are not
    ''' returned. strCriteria and Ordering are inserted as given, so they must carry their own
    ''' keywords, for example getQuery("WHERE m.published = 1", "ORDER BY e.mf_name"). Use the m.
    ''' and e. aliases for columns that exist in both tables.
    ''' </summary>
    Public Overrides Function getQuery(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional MakeSafe As Boolean = True) As String

        Return "SELECT m.*, e.`mf_url`, e.`mf_name`, e.`mf_desc`, e.`metadesc`, e.`metakey`, e.`customtitle`, e.`slug` " & _
                "FROM `" & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_manufacturers` AS m JOIN `" & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_manufacturers_en_gb` AS e " & _
                "ON m.virtuemart_manufacturer_id = e.virtuemart_manufacturer_id " & _
                " " & strCriteria & " " & _
                " " & Ordering
    End Function

    Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "",
                                    Optional SaveParent As Boolean = False) As Boolean
        Try
            Dim blnStored = False
            Dim vmManufacturer_EN_GB As New VM2_Manufacturer_EN_GB
            Dim bolNew As Boolean = True
            ' An id above 0 marks an existing manufacturer; bolNew is used only to decide whether
            ' the main row is deleted when the language save fails.
            If virtuemart_manufacturer_id > 0 Then bolNew = False
            With vmManufacturer_EN_GB
                ._ConnectedDatabase = _ConnectedDatabase
                .mf_name = mf_name
                .mf_desc = mf_desc
                .mf_url = mf_url
                .mf_subtitle = mf_subtitle
                .customtitle = customtitle
                .metadesc = metadesc
                .metakey = metakey
                .slug = slug
                ' The main row is saved first, and the language row is written only when that
                ' succeeds, so a failed main save never leaves a language row behind.
                blnStored = MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)
                If blnStored Then
                    ' If a language row with this manufacturer's id already exists, the child
                    ' takes that id so that Store(True, ...) updates it. Otherwise its key stays
                    ' unset, a new row is inserted, and the row is rekeyed below.
                    If Not (.GetRecords(" WHERE " & SafeName(_INDEX_FIELD) & " = " & virtuemart_manufacturer_id & " ", "", True).EOF) Then
                        .virtuemart_manufacturer_id = virtuemart_manufacturer_id
                    End If
                    blnStored = .Store(True, "", False)
                    If blnStored Then
                        ' Copies the values the language object holds after its save back onto
                        ' this object.
                        mf_name = .mf_name
                        mf_desc = .mf_desc
                        slug = .slug
                        ' When the language row's key differs from the main row's id (for example,
                        ' after a fresh insert), it is rekeyed to the main id, and the success of
                        ' that rekey becomes the result.
                        If Not (.virtuemart_manufacturer_id = virtuemart_manufacturer_id) Then
                            blnStored = .ChangePrimaryKey(virtuemart_manufacturer_id)
                        End If
                    Else
                        ' A main row inserted during this call is removed so that it does not stay
                        ' without language text; an existing main row keeps its already saved
                        ' changes.
                        If bolNew Then MyBase.Remove()
                        ' This exception is caught by the outer Catch and wrapped again, so
                        ' callers see "Unhandled error saving Manufacturer" with this message as
                        ' the InnerException. With no log entries, the method returns False
                        ' without throwing.
                        If ._ConnectedDatabase.LogErrors.LogEntries.Count > 0 Then Throw New Exception("Can't Save manufacturer english details" & ._ConnectedDatabase.LogErrors.LogEntries(0).Message)
                        Return False
                    End If
                End If
            End With
            Return blnStored

        Catch ex As Exception

            ' Every failure inside Store, including one from MyBase.Store, reaches the caller as
            ' this wrapped exception instead of a False result.
            Throw New Exception("Unhandled error saving Manufacturer", ex)
        End Try
    End Function

    ''' <summary>
    ''' Writes external_id straight to the output table for the given id, bypassing Store and the
    ''' external_id property. It returns ExecuteSQL's result, or False on any exception; both values
    ''' are integers, so they go into the SQL unquoted.
    ''' </summary>
    Function setExternalID(ByVal iVirtuemartManufacturerID As Integer, ByVal iexternal_id As Integer) As Boolean
        Try
            Dim sql As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " SET external_id = " & iexternal_id & " WHERE " & SafeName(_INDEX_FIELD) & " = " & iVirtuemartManufacturerID & ";"
            Return ExecuteSQL(sql, False)
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Medias"
    ''' <summary>
    ''' Stores an image as a media row and then links it to this manufacturer through the
    ''' manufacturer_medias table; it returns True only when the link row saves. It uses
    ''' _virtuemart_manufacturer_id, so the manufacturer's id must already be set.
    ''' </summary>
    Public Overridable Function CreateMediaLink(ByVal sFileName As String, ByVal sThumbnail As String, ByVal mfname As String) As Boolean
        Dim sLocalPath As String, iFileID As Integer
        Try
            sLocalPath = clCommon.ExtractPath(sFileName)
            If Left(sLocalPath, 1) = "/" Then sLocalPath = Right(sLocalPath, sLocalPath.Length - 1)
            If Right(sLocalPath, 1) <> "/" Then sLocalPath = sLocalPath & "/"
            Dim vmProductFile As New VM2_medias With {._ConnectedDatabase = _ConnectedDatabase}
            vmProductFile.RemoveManufacturerMedias(_virtuemart_manufacturer_id)
            ' An id found for the same file name lets Store(True, ...) below update that media row
            ' instead of adding another one.
            iFileID = vmProductFile.GetMediaID(sFileName)
            With vmProductFile
                .virtuemart_media_id = iFileID
                .virtuemart_vendor_id = 1 'We only have one Virtuemart store
                .file_title = "manufacturer_" & mfname
                .file_mimetype = "image/jpeg"
                .file_type = "manufacturer"
                .created_on = Now()
                .file_url = sFileName
                .file_url_thumb = sThumbnail
                .published = 1
                If Not (.Store(True, "", False)) Then Return False

                ' The id is read back after the save, so a newly inserted media row supplies its
                ' new key to the link step.
                iFileID = .virtuemart_media_id
            End With
            If iFileID > 0 Then
                Dim vmMerchantStyleMedias As New VM2_ManufacturerMedias("virtuemart_manufacturer_medias", "id", "virtuemart_manufacturer_medias")
                vmMerchantStyleMedias._ConnectedDatabase = _ConnectedDatabase
                ' Loads any existing link for this manufacturer and media pair, so running this
                ' again updates the same link row instead of adding a duplicate.
                vmMerchantStyleMedias.Load(vmMerchantStyleMedias.GetID(_virtuemart_manufacturer_id, iFileID), "")
                vmMerchantStyleMedias.virtuemart_manufacturer_id = _virtuemart_manufacturer_id
                vmMerchantStyleMedias.virtuemart_media_id = iFileID
                ' Ordering is raised to at least 1: a new link with ordering 0 gets 1, while an
                ' existing ordering of 3 is kept.
                If vmMerchantStyleMedias.ordering < 1 Then vmMerchantStyleMedias.ordering = 1
                Return vmMerchantStyleMedias.Store(True, "", False)

            End If

            ' Reached only when the media save produced no positive id.
            Return False
        Catch ex As Exception
            ' Unlike Store, errors here are swallowed and reported only as False.
            Return False
        End Try

    End Function

#End Region
    ''' <summary>
    ''' Syncs up to five URL fields from a NetSuite custom record into the extra-links table for the
    ''' given manufacturer. Each field is added, updated, removed or rejected on its own, and the
    ''' result is False if any field was rejected or failed to save.
    ''' </summary>
    Public Overridable Function CreateExtraLinks(iVirtuemartManufacturerID As Integer, ByVal clNSManufacturer As CustomRecord) As Boolean
        Try
            Dim sFieldValue As String, bolReturn As Boolean = True
            ' Each name is used both as the NetSuite field to read and as the field_alias stored
            ' on the link row.
            Dim arrCheckFields As String() =
                                  {
                                    "custrecord_firmware_url",
                                    "custrecord_resources_url",
                                    "custrecord_knowledgebase_url",
                                    "custrecord_forums_url",
                                    "custrecord_partner_portal_url"
                                    }
            Dim gwLink As New gw_manufacturers_extra_links(_JOOMLA_HEADER) With {._ConnectedDatabase = _ConnectedDatabase}
            For Each sFieldname As String In arrCheckFields
                ' Finds the existing link row for this manufacturer and field first; 0 is expected
                ' when none exists, and that value decides between update, insert and remove
                ' below.
                gwLink.extra_links_id = gwLink.GetRecordID(iVirtuemartManufacturerID, sFieldname)
                sFieldValue = Trim(getNSCustomValue(clNSManufacturer, sFieldname))
                If sFieldValue.Trim <> "" Then
                    If Left(sFieldValue.ToLower, 4) = "http" And Len(sFieldValue) > 9 Then
                        ' A fresh object carries the existing link id, so Store(True, ...) updates
                        ' that row or inserts one when the id is 0. The stored value is read from
                        ' the record again and trimmed.
                        gwLink = New gw_manufacturers_extra_links(_JOOMLA_HEADER) With {._ConnectedDatabase = _ConnectedDatabase, .extra_links_id = gwLink.extra_links_id, .virtuemart_manufacturer_id = iVirtuemartManufacturerID, .field_alias = sFieldname, .field_value = getNSCustomValue(clNSManufacturer, sFieldname).Trim}
                        If Not (gwLink.Store(True, "", False)) Then
                            bolReturn = False
                        End If
                    Else
                        ' A non-URL value marks the result as failed but leaves any existing link
                        ' row in place, and the loop continues with the next field.
                        bolReturn = False
                    End If
                Else
                    ' An empty field removes the existing link row; when there is none (id 0),
                    ' nothing is done.
                    If gwLink.extra_links_id > 0 Then
                        gwLink.Remove()
                    End If
                End If
            Next

            ' True only when every non-empty field was a URL and saved; empty fields never make it
            ' False.
            Return bolReturn
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Row of the _en_gb language table, keyed by the same virtuemart_manufacturer_id as the main
    ''' row; only Store in the outer class creates it.
    ''' </summary>
    Protected Class VM2_Manufacturer_EN_GB : Inherits vmTable
        Private _virtuemart_manufacturer_id As String
        Private _mf_name As String
        Private _mf_email As String
        Private _mf_desc As String
        Private _mf_url As String
        Private _slug As String
        Private _metadesc As String
        Private _metakey As String
        Private _customtitle As String
        Private _mf_subtitle As String
        Public Property virtuemart_manufacturer_id As String
            Get
                Return _virtuemart_manufacturer_id
            End Get
            Set(value As String)
                _virtuemart_manufacturer_id = value
            End Set
        End Property
        Public Property mf_name As String
            Get
                Return _mf_name
            End Get
            Set(value As String)
                _mf_name = value
            End Set
        End Property
        Public Property mf_email As String
            Get
                Return _mf_email
            End Get
            Set(value As String)
                _mf_email = value
            End Set
        End Property
        Public Property mf_desc As String
            Get
                Return _mf_desc
            End Get
            Set(value As String)
                _mf_desc = value
            End Set
        End Property
        Public Property mf_url As String
            Get
                Return _mf_url
            End Get
            Set(value As String)
                _mf_url = value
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
        Public Property mf_subtitle As String
            Get
                Return _mf_subtitle
            End Get
            Set(value As String)
                _mf_subtitle = value
            End Set
        End Property

        Sub New()
            ' The table name is built from the table prefix in the transfer options at
            ' construction time, so a changed prefix affects only objects created after the
            ' change.
            MyBase.New(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_manufacturers_en_gb", "virtuemart_manufacturer_id", modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_manufacturers_en_gb", Nothing)
            _TRANSLATION_FIELDS = ""
            _SRC_MAPPING_FIELDS = New ArrayList()
            _NAME_FIELD = "mf_name"
            _IN_MYOB_FIELD_NAME = ""
        End Sub
    End Class
End Class
''' <summary>
''' Table wrapper for the customs definitions table, keyed by virtuemart_custom_id with custom_title
''' as its name field.
''' </summary>
Public Class VM2_Customs : Inherits vmTable
#Region "Properties"
    ''' <summary>
    ''' Four Integer fields declared in one statement; the As Integer applies to all of them.
    ''' </summary>
    Protected _virtuemart_custom_id,
_custom_parent_id,
_virtuemart_vendor_id,
_custom_jplugin_id As Integer
    Protected _custom_element As String
    Protected _admin_only As Integer
    Protected _custom_title As String
    Protected _custom_tip As String
    Protected _custom_value As String
    Protected _custom_field_desc As String
    Protected _field_type As String
    Protected _is_list As Integer
    Protected _is_hidden As Integer
    Protected _is_cart_attribute As Integer
    Protected _layout_pos As String
    Protected _custom_params As String
    ''' <summary>
    ''' The database column is named shared, but it is exposed as shared_custom to match the alias
    ''' set up in the constructor.
    ''' </summary>
    Protected _shared As String
    Protected _published As Integer
    Protected _created_on As Date?
    Protected _created_by As Integer
    Protected _ordering As Integer
    Protected _modified_on As Date?
    Protected _modified_by As Integer
    Protected _locked_on As Date?

    Protected _locked_by As Integer
    Public Property virtuemart_custom_id As Integer
        Get
            Return _virtuemart_custom_id
        End Get
        Set(value As Integer)
            _virtuemart_custom_id = value
        End Set
    End Property
    Public Property custom_parent_id As Integer
        Get
            Return _custom_parent_id
        End Get
        Set(value As Integer)
            _custom_parent_id = value
        End Set
    End Property
    Public Property virtuemart_vendor_id As Integer
        Get
            Return _virtuemart_vendor_id
        End Get
        Set(value As Integer)
            _virtuemart_vendor_id = value
        End Set
    End Property
    Public Property custom_jplugin_id As Integer
        Get
            Return _custom_jplugin_id
        End Get
        Set(value As Integer)
            _custom_jplugin_id = value
        End Set
    End Property
    Public Property custom_element As String
        Get
            Return _custom_element
        End Get
        Set(value As String)
            _custom_element = value
        End Set
    End Property
    Public Property admin_only As Integer
        Get
            Return _admin_only
        End Get
        Set(value As Integer)
            _admin_only = value
        End Set
    End Property
    Public Property custom_title As String
        Get
            Return _custom_title
        End Get
        Set(value As String)
            _custom_title = value
        End Set
    End Property
    Public Property custom_tip As String
        Get
            Return _custom_tip
        End Get
        Set(value As String)
            _custom_tip = value
        End Set
    End Property
    Public Property custom_value As String
        Get
            Return _custom_value
        End Get
        Set(value As String)
            _custom_value = value
        End Set
    End Property
    Public Property custom_field_desc As String
        Get
            Return _custom_field_desc
        End Get
        Set(value As String)
            _custom_field_desc = value
        End Set
    End Property
    Public Property field_type As String
        Get
            Return _field_type
        End Get
        Set(value As String)
            _field_type = value
        End Set
    End Property
    Public Property is_list As Integer
        Get
            Return _is_list
        End Get
        Set(value As Integer)
            _is_list = value
        End Set
    End Property
    Public Property is_hidden As Integer
        Get
            Return _is_hidden
        End Get
        Set(value As Integer)
            _is_hidden = value
        End Set
    End Property
    Public Property is_cart_attribute As Integer
        Get
            Return _is_cart_attribute
        End Get
        Set(value As Integer)
            _is_cart_attribute = value
        End Set
    End Property
    Public Property layout_pos As String
        Get
            Return _layout_pos
        End Get
        Set(value As String)
            _layout_pos = value
        End Set
    End Property
    Public Property custom_params As String
        Get
            Return _custom_params
        End Get
        Set(value As String)
            _custom_params = value
        End Set
    End Property
    Public Property shared_custom As String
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
    Public Property created_on As Date?
        Get
            Return _created_on
        End Get
        Set(value As Date?)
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
    Public Property ordering As Integer
        Get
            Return _ordering
        End Get
        Set(value As Integer)
            _ordering = value
        End Set
    End Property
    Public Property modified_on As Date?
        Get
            Return _modified_on
        End Get
        Set(value As Date?)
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
    Public Property locked_on As Date?
        Get
            Return _locked_on
        End Get
        Set(value As Date?)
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


#End Region
#Region "Constructor"
    Sub New()
        ' The same prefixed table name is passed as both the input and the output table.
        MyBase.New(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_customs", "virtuemart_custom_id", modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_customs", Nothing)
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "customs"
        ' Reads and writes the same table.
        _OUTPUT_TABLE = _INPUT_TABLE

        ' Appended to the selected columns so that the shared column comes back as shared_custom,
        ' matching the property name. The mapping lists below pair the same two names.
        _TRANSLATION_FIELDS = ", shared As shared_custom "
        _SRC_MAPPING_FIELDS = New ArrayList From {"shared"}
        'My SQL fieldName does not match destination Field name
        _DEST_MAPPING_FIELDS = New ArrayList From {"shared_custom"}

        _INDEX_FIELD = "virtuemart_custom_id"
        _NAME_FIELD = "custom_title"
        _IN_MYOB_FIELD_NAME = ""
        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
    End Sub

    ''' <summary>
    ''' Passes the numeric id to the base Load as a string key: 12 becomes "12", and the default 0
    ''' becomes "0".
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub
    ''' <summary>
    ''' Shadows hides every base GetRecords overload when the object is used as a VM2_Customs. This
    ''' version takes no criteria and returns all rows ordered by the key.
    ''' </summary>
    Public Shadows Function GetRecords() As ADODB.Recordset

        Dim SQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"

        Return GetRecordset(SQL, "")
    End Function
    ''' <summary>
    ''' Looks up a Joomla extension id by its element name in the prefixed extensions table. It
    ''' returns 0 when there is no row, the id is not numeric, or any error occurs; a table returned
    ''' as Nothing also ends in the Catch and gives 0.
    ''' </summary>
    Public Function getPluginID(ByVal selement As String) As Integer
        Try
            Dim strSQL = "SELECT extension_id FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "extensions WHERE element = '" & clCommon.MYSQLText(selement) & "';"
            Dim dtResult As DataTable = GetDataTable(strSQL)
            If dtResult.Rows.Count > 0 Then
                Return Val(dtResult.Rows(0)("extension_id").ToString)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

End Class
