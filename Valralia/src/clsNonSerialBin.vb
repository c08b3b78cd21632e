''' <summary>
''' Maps rows of the prefixed us_nonserial_bin table, which pair a SKU with a bin, and also syncs
''' that table against a fresh item list. On its first call, getID loads every row into a cache
''' keyed "sku:bin_external_id" and queues every row id for deletion. Each later getID hit takes
''' that row's id off the queue. RemoveOldIDs then deletes whatever ids are still queued, so the
''' expected order is one getID call for each current item, then RemoveOldIDs. For example, with
''' rows 5 "A:3" and 6 "B:3", calling getID("A", 3) returns 5, and RemoveOldIDs then deletes row 6.
''' </summary>
Public Class clsNonSerialBin
    Inherits RalleBex.Tables.MYSQL_Table

    Protected _id As Integer

    Protected _bin_external_id As Integer
    Protected _bin_number As String

    Protected _sku As String
    Protected _description As String
    Protected _external_id As Integer
    Protected _extra_info As String

    ''' <summary>
    ''' An empty cache means it has not been filled yet; if the table itself is empty, the cache
    ''' stays empty, and the table is queried again on every getID call.
    ''' </summary>
    Protected _dicIDList As New Dictionary(Of String, Integer)
    Protected _idsToDelete As New List(Of String)

    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as text but stored as Integer; CInt throws on a setter value that is not numeric.
    ''' </summary>
    Public Property bin_external_id As String
        Get
            Return CStr(_bin_external_id)
        End Get
        Set(ByVal Value As String)
            _bin_external_id = CInt(Value)
        End Set
    End Property

    Public Property bin_number As String
        Get
            Return _bin_number
        End Get
        Set(ByVal Value As String)
            _bin_number = Value
        End Set
    End Property

    Public Property sku As String
        Get
            Return _sku
        End Get
        Set(ByVal Value As String)
            _sku = Value
        End Set
    End Property

    Public Property description As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
        End Set
    End Property

    Public Property external_id As Integer
        Get
            Return _external_id
        End Get
        Set(ByVal Value As Integer)
            _external_id = Value
        End Set
    End Property

    Public Property extra_info As String
        Get
            Return _extra_info
        End Get
        Set(ByVal Value As String)
            _extra_info = Value
        End Set
    End Property

    Public Sub New()

        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_nonserial_bin",
                   "id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_nonserial_bin", Nothing)
        _INPUT_TABLE = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_nonserial_bin"
        _OUTPUT_TABLE = _INPUT_TABLE

        Me._INDEX_FIELD = "id"
        Me._NAME_FIELD = "sku"
        Me._IN_MYOB_FIELD_NAME = ""

    End Sub

    Public Function getID(ByVal sSKU As String, ByVal iBinExternalID As Integer) As Integer
        Try

            'We need to load the full table first to prevent a DB call for each SKU
            If _dicIDList.Count = 0 Then
                Dim SQL As String
                SQL = "SELECT id, CONCAT_WS(':', sku,bin_external_id) as bin_sku_match FROM " & Me.SafeName(_INPUT_TABLE) & ";"

                Dim dtTable As DataTable = GetDataTable(SQL)

                For Each dr As Object In dtTable.Rows
                    ' On duplicate keys the first row read wins, but the id of every row is still
                    ' queued, so later duplicates stay queued for deletion.
                    If _dicIDList.ContainsKey(CStr(dr("bin_sku_match"))) = False Then
                        _dicIDList.Add(CStr(dr("bin_sku_match")), CInt(dr("id")))
                    End If
                    _idsToDelete.Add(CStr(dr("id")))
                Next
            End If

            ' The key is built the same way as CONCAT_WS builds it: SKU "A" with bin 3 gives
            ' "A:3".
            If _dicIDList.ContainsKey(sSKU & ":" & iBinExternalID) Then
                ' List.Remove drops only the first matching entry.
                _idsToDelete.Remove(CStr(_dicIDList(sSKU & ":" & iBinExternalID)))
                Return _dicIDList(sSKU & ":" & iBinExternalID)
            Else
                Return 0
            End If

        Catch ex As Exception
            ' Any failure, including a failed load, returns 0, the same as not found.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns True when nothing is queued; otherwise it returns the result of ExecuteSQL.
    ''' _idsToDelete keeps its entries after the delete.
    ''' </summary>
    Public Function RemoveOldIDs() As Boolean
        Try

            Dim strIDs As String = ""

            If _idsToDelete.Count > 0 Then

                For Each id As String In _idsToDelete
                    ' Each queued id is written into _id in turn, so afterwards the id property
                    ' holds the last one.
                    _id = CInt(id)
                    If strIDs = "" Then
                        strIDs = CStr(_id)
                    Else
                        strIDs &= "," & _id
                    End If
                Next


                Dim SQL As String
                ' Queued ids "6" and "9" produce DELETE FROM <table> WHERE id IN (6,9); this uses
                ' the output table name as it stands, not through SafeName.
                SQL = "DELETE FROM " & _OUTPUT_TABLE & " WHERE id IN (" & strIDs & ")"
                Return ExecuteSQL(SQL, False)

            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
