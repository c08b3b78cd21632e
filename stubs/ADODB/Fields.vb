' Stand-in for the ADODB COM library: the Fields of a Recordset and one Field, read from and
' written to the Recordset's current row.
Public Class Fields
    Implements IEnumerable

    Private ReadOnly _rs As Recordset

    Friend Sub New(rs As Recordset)
        _rs = rs
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _rs.Table.Columns.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Object) As Field
        Get
            Dim col As DataColumn
            If TypeOf Index Is String Then col = _rs.Table.Columns(CStr(Index)) Else col = _rs.Table.Columns(CInt(Index))
            If col Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            Return New Field(_rs, col)
        End Get
    End Property

    ''' <summary>
    ''' Attrib and FieldValue are ignored and every appended column accepts null, so adFldIsNullable
    ''' changes nothing here; ADO rejects Null in a field appended without it.
    ''' </summary>
    Public Sub Append(Name As String, Type As DataTypeEnum, Optional DefinedSize As Integer = 0, Optional Attrib As FieldAttributeEnum = FieldAttributeEnum.adFldUnspecified, Optional FieldValue As Object = Nothing)
        Dim col As New DataColumn(Name, Field.ToClrType(Type))
        col.AllowDBNull = True
        If DefinedSize > 0 Then col.ExtendedProperties("DefinedSize") = DefinedSize
        _rs.Table.Columns.Add(col)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Dim list As New List(Of Field)
        For Each col As DataColumn In _rs.Table.Columns
            list.Add(New Field(_rs, col))
        Next
        Return list.GetEnumerator()
    End Function
End Class

Public Class Field
    Private ReadOnly _rs As Recordset
    Private ReadOnly _col As DataColumn

    Friend Sub New(rs As Recordset, col As DataColumn)
        _rs = rs
        _col = col
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _col.ColumnName
        End Get
    End Property

    Public ReadOnly Property Type As DataTypeEnum
        Get
            Return ToAdoType(_col.DataType)
        End Get
    End Property

    Public ReadOnly Property DefinedSize As Integer
        Get
            If _col.ExtendedProperties.ContainsKey("DefinedSize") Then Return CInt(_col.ExtendedProperties("DefinedSize"))
            ' Without a stored size this falls back to DataColumn.MaxLength, which is -1 unless
            ' set, where ADO gives the type's size, such as 4 for adInteger.
            Return _col.MaxLength
        End Get
    End Property

    Public Property Value As Object
        Get
            Return _rs.CurrentRow(_col)
        End Get
        Set(value As Object)
            _rs.CurrentRow(_col) = If(value Is Nothing, DBNull.Value, value)
        End Set
    End Property

    Private Shared ReadOnly _map As New Dictionary(Of System.Type, DataTypeEnum) From {
        {GetType(String), DataTypeEnum.adVarChar}, {GetType(Integer), DataTypeEnum.adInteger},
        {GetType(Long), DataTypeEnum.adBigInt}, {GetType(Short), DataTypeEnum.adSmallInt},
        {GetType(SByte), DataTypeEnum.adTinyInt}, {GetType(Byte), DataTypeEnum.adUnsignedTinyInt},
        {GetType(UShort), DataTypeEnum.adUnsignedSmallInt}, {GetType(UInteger), DataTypeEnum.adUnsignedInt},
        {GetType(ULong), DataTypeEnum.adUnsignedBigInt}, {GetType(Boolean), DataTypeEnum.adBoolean},
        {GetType(Decimal), DataTypeEnum.adNumeric}, {GetType(Double), DataTypeEnum.adDouble},
        {GetType(Single), DataTypeEnum.adSingle}, {GetType(Date), DataTypeEnum.adDate}}

    Friend Shared Function ToAdoType(t As System.Type) As DataTypeEnum
        If _map.ContainsKey(t) Then Return _map(t)
        ' A CLR type missing from the map, such as a byte array, is reported as adVarChar, not as
        ' the binary type ADO would give.
        Return DataTypeEnum.adVarChar
    End Function

    Friend Shared Function ToClrType(t As DataTypeEnum) As System.Type
        Select Case t
            ' Field types do not round-trip: a field appended as adCurrency becomes Decimal and
            ' reads back through Type as adNumeric, and adChar reads back as adVarChar, where ADO
            ' keeps the appended type.
            Case DataTypeEnum.adCurrency : Return GetType(Decimal)
            Case DataTypeEnum.adChar : Return GetType(String)
        End Select
        For Each kv In _map
            If kv.Value = t Then Return kv.Key
        Next
        Return GetType(String)
    End Function
End Class
