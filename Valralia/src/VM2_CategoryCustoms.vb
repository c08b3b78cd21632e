' Maps the table that attaches custom fields to categories. Store refuses to insert a second row
' for the same category and custom pair and loads the existing row into the object instead.
' RemoveCategoryEntries prunes a category's custom links down to a keep-list, and getID looks up
' the row id for a pair. All SQL targets the prefixed table name fixed in the constructor, so
' changing the options prefix changes every query.
Imports RalleBex.Tables
Imports PrisaVel.Configuration
Imports IxraVel

Public Class VM2_CategoryCustoms
    Inherits vmTable

    Protected _id As Int32
    Protected _virtuemart_category_id As Int32
    Protected _virtuemart_custom_id As Int32
    Protected _ordering As Int32

    Public Property id() As Int32
        Get
            Return _id
        End Get
        Set(ByVal Value As Int32)
            _id = Value
        End Set
    End Property

    Public Property virtuemart_category_id() As Int32
        Get
            Return _virtuemart_category_id
        End Get
        Set(ByVal Value As Int32)
            _virtuemart_category_id = Value
        End Set
    End Property

    Public Property virtuemart_custom_id() As Int32
        Get
            Return _virtuemart_custom_id
        End Get
        Set(ByVal Value As Int32)
            _virtuemart_custom_id = Value
        End Set
    End Property

    Public Property ordering() As Int32
        Get
            Return _ordering
        End Get
        Set(ByVal Value As Int32)
            _ordering = Value
        End Set
    End Property

    Public Sub New(Optional ByVal sInputTable As String = "virtuemart_category_customs", _
                Optional ByVal sIndexField As String = "id", _
                Optional ByVal sOutputTable As String = "category_customs")
        ' The base constructor receives the prefixed parameter names, but the lines after it reset
        ' _INPUT_TABLE and _OUTPUT_TABLE to prefix plus "virtuemart_category_customs". As a
        ' result, the queries in this class use that table whatever sInputTable or sOutputTable
        ' are passed.
        MyBase.New(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sInputTable, sIndexField, modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & sOutputTable, Nothing)

        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "category_customs"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "id"

        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix


    End Sub

    ''' <summary>
    ''' Enforces one row per category and custom pair. If a match exists, the lowest-index row, by
    ''' the ORDER BY, is loaded into this object and True is returned without writing, so any
    ''' changed ordering on the object is replaced by the stored values. Only bolUpdateDuplicates is
    ''' forwarded to the base Store; SpecifiedKeyValue and SaveParent are not.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean

        Dim sSQL As String
        Dim dtDupes As DataTable

        sSQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & _
                " WHERE " & _
                "virtuemart_category_id = '" & _virtuemart_category_id & "' AND " & _
                "virtuemart_custom_id = '" & _virtuemart_custom_id & _
                "' ORDER BY " & SafeName(_INDEX_FIELD) & ";"

        dtDupes = Me.GetDataTable(sSQL)

        If Not IsNothing(dtDupes) Then

            If dtDupes.Rows.Count = 0 Then
                Return MyBase.Store(bolUpdateDuplicates)

            Else
                MyBase.Load(CStr(dtDupes.Rows(0).Item(_INDEX_FIELD)), Nothing)
                Return True

            End If

        End If

    End Function

    Public Function RemoveCategoryEntries(ByVal iCategoryID As Int32, _
                                        ByVal iCustomsToKeep As Int32()) As Boolean
        Try
            Dim sSQL As String
            Dim sINVals As String

            sINVals = ""

            ' An empty keep-list adds no filter, so every row of the category is deleted. For
            ' category 5 with keep-list {3,7}, the statement becomes DELETE ... WHERE
            ' virtuemart_category_id = 5 AND virtuemart_custom_id NOT IN (3,7) ;. A Nothing array
            ' throws inside the Try and yields False.
            If iCustomsToKeep.Count > 0 Then
                sINVals = " AND virtuemart_custom_id NOT IN (" & String.Join(",", iCustomsToKeep) & ") "
            End If

            sSQL = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE " & _
                    "virtuemart_category_id = " & iCategoryID & " " & _
                    sINVals & ";"

            Return Me.ExecuteSQL(sSQL, False)

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function getID(ByVal iCustomID As Integer, ByVal iCategoryID As Integer) As Integer

        Try
            Dim sSQL As String

            Dim dt As DataTable

            ' Note the argument order: custom id first, then category id. The method returns the
            ' first matching id, or 0 when no row matches or an exception occurs.
            sSQL = "SELECT id FROM " & SafeName(_INPUT_TABLE) & " " & _
                "WHERE virtuemart_category_id = " & iCategoryID & " AND " & _
                "virtuemart_custom_id = " & iCustomID & ";"

            dt = Me.GetDataTable(sSQL)
            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    Return CType(dt.Rows(0).Item("id"), Integer)

                Else
                    Return 0

                End If
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
