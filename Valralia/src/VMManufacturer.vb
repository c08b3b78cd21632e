' Maps one row of the prefixed vm_manufacturer table onto typed properties, with loading and
' saving done through the vmTable base. The constructor builds the prefixed table names, fixes the
' index and name fields, and sets up a single cdate-to-c_date field mapping. GetRecords and
' GetRecordID read the same input table directly: the first returns every row, and the second
' finds a row's index by customlistid. Store restores the mapping before handing off to the base
' save.
Imports RalleBex.Tables

Public Class VMManufacturer
    Inherits vmTable

#Region " Field Declarations... "

    ''' <summary>
    ''' Index value held as text; GetRecordID parses the same column as Int32, so it is expected to
    ''' hold whole numbers.
    ''' </summary>
    Protected _manufacturer_id As String
    Protected _mf_name As String
    Protected _mf_email As String
    Protected _mf_desc As String
    ''' <summary>
    ''' Nullable, so a manufacturer with no category keeps Nothing instead of 0.
    ''' </summary>
    Protected _mf_category_id As Nullable(Of Int32)
    Protected _mf_url As String
    Protected _slug As String
    Protected _customlistid As String
    Protected _published As String

#End Region

    Public Overridable Property manufacturer_id As String
        Get
            Return _manufacturer_id
        End Get
        Set(ByVal Value As String)
            _manufacturer_id = Value
        End Set
    End Property

    Public Property mf_name As String
        Get
            Return _mf_name
        End Get
        Set(ByVal value As String)
            _mf_name = value
        End Set
    End Property
    Public Property mf_email As String
        Get
            Return _mf_email
        End Get
        Set(ByVal value As String)
            _mf_email = value
        End Set
    End Property

    Public Property mf_desc As String
        Get
            Return _mf_desc
        End Get
        Set(ByVal value As String)
            _mf_desc = value
        End Set
    End Property

    Public Property mf_category_id As Nullable(Of Int32)
        Get
            Return _mf_category_id
        End Get
        Set(ByVal value As Nullable(Of Int32))
            _mf_category_id = value
        End Set
    End Property

    Public Property mf_url As String
        Get
            Return _mf_url
        End Get
        Set(ByVal value As String)
            _mf_url = value
        End Set
    End Property

    Public Overridable Property slug As String
        Get
            Return _slug
        End Get
        Set(ByVal Value As String)
            _slug = Value
        End Set
    End Property


    Public Overridable Property published As String
        Get
            Return _published
        End Get
        Set(ByVal Value As String)
            _published = Value
        End Set
    End Property

    Public Overridable Property customlistid As String
        Get
            Return _customlistid
        End Get
        Set(ByVal Value As String)
            _customlistid = Value
        End Set
    End Property

    ''' <summary>
    ''' Pass unprefixed names: the connection's table prefix is prepended to both the input and
    ''' output names, so with prefix xy_ the default input becomes xy_vm_manufacturer.
    ''' </summary>
    Public Sub New(Optional ByVal sInputTable As String = "vm_manufacturer",
                   Optional ByVal sIndexField As String = "manufacturer_id",
                   Optional ByVal sOutputTable As String = "vm_manufacturer")

        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sInputTable,
                   sIndexField,
                   VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sOutputTable,
                   Nothing)

        Me._TRANSLATION_FIELDS = ""

        ' Source field cdate pairs with destination c_date by list position, so both lists must
        ' stay the same length and order. Store resets the destination list to this pairing before
        ' each save.
        Me._SRC_MAPPING_FIELDS = New ArrayList
        Me._SRC_MAPPING_FIELDS.Add("cdate")

        Me._DEST_MAPPING_FIELDS = New ArrayList
        Me._DEST_MAPPING_FIELDS.Add("c_date")

        ' This replaces whatever sIndexField the caller gave the base constructor, so later
        ' queries here key on manufacturer_id.
        Me._INDEX_FIELD = "manufacturer_id"
        Me._NAME_FIELD = "mf_name"
        ' The header is set to the same connection prefix used for the table names.
        Me._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix

        Me._IN_MYOB_FIELD_NAME = ""

    End Sub

    ''' <summary>
    ''' UserID is accepted but not used; the base Load gets Nothing in its place, and RecordID
    ''' defaults to 0.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")


        MyBase.Load(RecordID, Nothing)


    End Sub

    Public Function GetRecords() As ADODB.Recordset

        Dim SQL As String
        ' Reads the whole input table with no filter, ordered by the index field, with both names
        ' passed through SafeName.
        SQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
        Return GetRecordset(SQL, "")

    End Function

    ''' <summary>
    ''' No return type is declared, so the result is Object: the matching index as Int32, or 0. A 0
    ''' can mean no row matched, the query failed or the id could not be parsed, and the caller
    ''' cannot tell these apart.
    ''' </summary>
    Public Overridable Function GetRecordID(ByVal customlistid As Integer)

        Dim SQL As String
        Dim rsData As ADODB.Recordset

        Try
            ' customlistid is an Integer, so concatenating it gives a plain number in the SQL;
            ' only the first row is read if several match.
            SQL = "SELECT " & SafeName(Me._INDEX_FIELD) & " AS id from " & SafeName(_INPUT_TABLE) & " WHERE customlistid = " & customlistid & ";"

            rsData = GetRecordset(SQL, "")
            If rsData.EOF = False Then
                ' The id goes through CStr before Int32.Parse, so a non-numeric value throws and
                ' is turned into 0 by the Catch.
                Return Int32.Parse(CStr(rsData.Fields("id").Value))
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Resets the destination mapping before every save to the cdate to c_date pairing set
    ''' in the constructor.
    ''' </summary>
    Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
        ' Clearing first keeps the list at exactly one entry, matching the one source field even
        ' after repeated saves.
        _DEST_MAPPING_FIELDS.Clear()
        _DEST_MAPPING_FIELDS.Add("c_date")
        Return MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)
    End Function

End Class
