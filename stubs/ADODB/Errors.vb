' Stand-in for the ADODB COM library: the provider errors of a Connection.
Public Class [Error]
    ''' <summary>
    ''' Only Number and Description exist; ADO's Error also carries Source, SQLState and
    ''' NativeError.
    ''' </summary>
    Public Property Number As Integer
    Public Property Description As String
End Class

Public Class Errors
    Implements IEnumerable

    Private ReadOnly _list As New List(Of [Error])

    Public ReadOnly Property Count As Integer
        Get
            Return _list.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Object) As [Error]
        Get
            Return _list(CInt(Index))
        End Get
    End Property

    Friend Sub Clear()
        _list.Clear()
    End Sub

    Friend Sub Add(ex As Exception)
        Dim nNumber As Integer = ex.HResult
        If TypeOf ex Is System.Data.Common.DbException Then nNumber = CType(ex, System.Data.Common.DbException).ErrorCode
        _list.Add(New [Error] With {.Number = nNumber, .Description = ex.Message})
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _list.GetEnumerator()
    End Function
End Class
