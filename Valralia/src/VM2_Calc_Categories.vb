' Maps rows of the calc-to-category link table, each pairing one calculation rule id with one
' category id, onto an object built on vmTable. The constructor fixes the prefixed table and key
' names that every query below builds on. RemoveOrphans deletes links whose calc or category no
' longer exists, and getID finds the row id for a given calc and category pair. Neither method
' raises an error to the caller: failures come back as False or 0.
Imports RalleBex.Tables
Imports PrisaVel.Configuration
Imports IxraVel

Public Class VM2_Calc_Categories
    Inherits vmTable

    Protected _id As Int32
    Protected _virtuemart_calc_id As Int32
    Protected _virtuemart_category_id As Int32

    Public Property id() As Int32
        Get
            Return _id
        End Get
        Set(ByVal Value As Int32)
            _id = Value
        End Set
    End Property

    Public Property virtuemart_calc_id() As Int32
        Get
            Return _virtuemart_calc_id
        End Get
        Set(ByVal Value As Int32)
            _virtuemart_calc_id = Value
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

    Public Sub New()
        ' The base constructor receives unprefixed names. The assignments below then overwrite the
        ' table fields with names that carry the configured prefix, and the queries in this class
        ' read those fields; with a prefix of "xyz_", _INPUT_TABLE and _OUTPUT_TABLE both become
        ' "xyz_calc_categories" preceded by "virtuemart_", i.e. "xyz_virtuemart_calc_categories".
        MyBase.New("virtuemart_calc_categories", "virtuemart_calc_id", "virtuemart_calc_categories", Nothing)

        _JOOMLA_HEADER = modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "calc_categories"
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "id"
        _IN_MYOB_FIELD_NAME = ""
    End Sub

    ''' <summary>
    ''' Loads by primary key only; UserID is accepted for signature compatibility but is not passed
    ''' on.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

        'Call load by passing the primary key of this table
        MyBase.Load(RecordID, Nothing)

    End Sub

    Public Function RemoveOrphans() As Boolean
        Try

            Dim sSQL As String

            ' A link is deleted when either id has no match in its parent table, so a row survives
            ' only if both its category and its calc still exist. The prefix is read again from
            ' the options rather than from _JOOMLA_HEADER.
            sSQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE " & _
                "virtuemart_category_id NOT IN (" & _
                "SELECT virtuemart_category_id FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_categories" & _
                ") OR " & _
                "virtuemart_calc_id NOT IN (" & _
                "SELECT virtuemart_calc_id FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_calcs" & _
                ");"

            Return Me.ExecuteSQL(sSQL, False)

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function getID(ByVal iCalcID As Int32, _
                            ByVal iCategoryID As Int32) As Integer

        Try
            Dim sSQL As String
            Dim dt As DataTable

            ' Returns the index value of the first row matching both ids. 0 means no such row, no
            ' table returned, or an exception, so callers cannot tell a missing link from a failed
            ' query.
            sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & _INPUT_TABLE & " " & _
                "WHERE virtuemart_calc_id = " & iCalcID & " AND virtuemart_category_id = " & iCategoryID & ";"

            dt = Me.GetDataTable(sSQL)

            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    Return CType(dt.Rows(0).Item("id"), Integer)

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

End Class
