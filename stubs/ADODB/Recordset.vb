' Stand-in for the ADODB COM library: a Recordset over a System.Data DataTable.
' Opened from a Connection it holds the rows the query returned; opened with no source it is a
' fabricated record set whose columns were appended through Fields.Append.
Public Class Recordset
    Friend Table As New DataTable
    Friend Position As Integer = 0
    Private ReadOnly _fields As Fields
    Private _open As Boolean

    Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseClient

    Public Sub New()
        _fields = New Fields(Me)
    End Sub

    Public ReadOnly Property Fields As Fields
        Get
            Return _fields
        End Get
    End Property

    ' rs("Name") reads the Field; rs!Name = x sets the Field's value, as the callers write it.
    Default Public Property Item(Index As Object) As Object
        Get
            Return _fields(Index)
        End Get
        Set(value As Object)
            _fields(Index).Value = value
        End Set
    End Property

    Public ReadOnly Property BOF As Boolean
        Get
            Return Position < 0 OrElse Table.Rows.Count = 0
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return Position >= Table.Rows.Count
        End Get
    End Property

    ' Open from Open or a Connection's Execute until Close.
    Public ReadOnly Property State As Integer
        Get
            Return If(_open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            Return Table.Rows.Count
        End Get
    End Property

    Friend ReadOnly Property CurrentRow As DataRow
        Get
            If Position < 0 OrElse EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return Table.Rows(Position)
        End Get
    End Property

    Friend Sub Load(reader As DbDataReader)
        Dim schema As DataTable = reader.GetSchemaTable()
        Table = New DataTable
        Table.Load(reader)
        If schema IsNot Nothing Then
            For Each r As DataRow In schema.Rows
                Dim col As DataColumn = Table.Columns(CStr(r("ColumnName")))
                If col IsNot Nothing AndAlso Not IsDBNull(r("ColumnSize")) Then col.ExtendedProperties("DefinedSize") = CInt(r("ColumnSize"))
            Next
        End If
        Position = 0
        _open = True
    End Sub

    Friend Sub Load(tbl As DataTable)
        Table = tbl
        Position = 0
        _open = True
    End Sub

    Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly, Optional LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly, Optional Options As Integer = -1)
        If TypeOf Source Is String AndAlso TypeOf ActiveConnection Is Connection Then
            Table = CType(ActiveConnection, Connection).Execute(CStr(Source)).Table
        End If
        Position = 0
        _open = True
    End Sub

    Public Sub Close()
        Table = New DataTable
        Position = 0
        _open = False
    End Sub

    Public Sub MoveFirst()
        If Table.Rows.Count = 0 Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        Position = 0
    End Sub

    Public Sub MoveLast()
        If Table.Rows.Count = 0 Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        Position = Table.Rows.Count - 1
    End Sub

    Public Sub MoveNext()
        If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        Position += 1
    End Sub

    Public Sub AddNew(Optional FieldList As Object = Nothing, Optional Values As Object = Nothing)
        Table.Rows.Add(Table.NewRow())
        Position = Table.Rows.Count - 1
    End Sub

    ' The values are written into the rows as they are set, so Update only closes the edit.
    Public Sub Update(Optional Fields As Object = Nothing, Optional Values As Object = Nothing)
        Table.AcceptChanges()
    End Sub
End Class
