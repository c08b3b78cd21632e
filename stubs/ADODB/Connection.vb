' Stand-in for the ADODB COM library (not served here, and there is no COM).
' A Connection hands its work on to a served .NET provider: System.Data.Odbc for ODBC connection
' strings (Driver= or DSN=), MySql.Data for the others; result sets come back as Recordsets over
' a DataTable.
Public Class Connection
    Private _db As DbConnection
    Private _trans As DbTransaction

    Public Property ConnectionString As String = ""
    Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseClient
    Public ReadOnly Property Errors As New Errors

    Public ReadOnly Property State As Integer
        Get
            If _db IsNot Nothing AndAlso _db.State = ConnectionState.Open Then Return ObjectStateEnum.adStateOpen
            Return 0
        End Get
    End Property

    Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
        If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
        Dim sConn As String = Me.ConnectionString
        If UserID <> "" Then sConn &= ";UID=" & UserID
        If Password <> "" Then sConn &= ";PWD=" & Password
        Errors.Clear()
        Try
            If IsOdbc(sConn) Then
                _db = New System.Data.Odbc.OdbcConnection(sConn)
            Else
                _db = New MySql.Data.MySqlClient.MySqlConnection(sConn)
            End If
            _db.Open()
        Catch ex As Exception
            Errors.Add(ex)
            Throw
        End Try
    End Sub

    Private Shared Function IsOdbc(sConn As String) As Boolean
        Dim s As String = sConn.ToUpperInvariant().Replace(" ", "")
        Return s.StartsWith("DRIVER=") OrElse s.Contains(";DRIVER=") OrElse s.StartsWith("DSN=") OrElse s.Contains(";DSN=")
    End Function

    Public Sub Close()
        If _db IsNot Nothing Then _db.Close()
        _trans = Nothing
    End Sub

    Friend Function NewCommand(CommandText As String) As DbCommand
        Dim cmd As DbCommand = _db.CreateCommand()
        cmd.CommandText = CommandText
        cmd.Transaction = _trans
        Return cmd
    End Function

    Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
        Errors.Clear()
        Try
            Dim rs As New Recordset
            Using cmd As DbCommand = NewCommand(CommandText)
                Using reader As DbDataReader = cmd.ExecuteReader()
                    If reader.FieldCount > 0 Then rs.Load(reader)
                    RecordsAffected = reader.RecordsAffected
                End Using
            End Using
            Return rs
        Catch ex As Exception
            Errors.Add(ex)
            Throw
        End Try
    End Function

    Public Function OpenSchema(Schema As SchemaEnum, Optional Restrictions As Object = Nothing) As Recordset
        Dim sCollection As String = If(Schema = SchemaEnum.adSchemaColumns, "Columns", "Tables")
        Dim tbl As DataTable
        If Restrictions Is Nothing Then
            tbl = _db.GetSchema(sCollection)
        Else
            tbl = _db.GetSchema(sCollection, CType(Restrictions, String()))
        End If
        Dim rs As New Recordset
        rs.Load(tbl)
        Return rs
    End Function

    Public Function BeginTrans() As Integer
        _trans = _db.BeginTransaction()
        Return 1
    End Function

    Public Sub CommitTrans()
        _trans.Commit()
        _trans = Nothing
    End Sub

    Public Sub RollbackTrans()
        _trans.Rollback()
        _trans = Nothing
    End Sub
End Class
