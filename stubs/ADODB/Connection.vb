' Stand-in for the ADODB COM library (not served here, and there is no COM).
' A Connection hands its work on to a served .NET provider: System.Data.Odbc for ODBC connection
' strings (Driver= or DSN=), MySql.Data for the others; result sets come back as Recordsets over
' a DataTable.
Public Class Connection
    Private _db As DbConnection
    Private _trans As DbTransaction

    Public Property ConnectionString As String = ""
    ''' <summary>
    ''' The default here is adUseClient, while ADO's Connection starts with adUseServer; the value
    ''' is only stored and no code in this stub reads it.
    ''' </summary>
    Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseClient
    Public ReadOnly Property Errors As New Errors

    Public ReadOnly Property State As Integer
        Get
            If _db IsNot Nothing AndAlso _db.State = ConnectionState.Open Then Return ObjectStateEnum.adStateOpen
            Return ObjectStateEnum.adStateClosed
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

    ''' <summary>
    ''' Options is ignored, so flags such as adExecuteNoRecords change nothing here, unlike ADO.
    ''' </summary>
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
        ' Every schema other than adSchemaColumns is read as the Tables collection, whereas ADO
        ' returns a different rowset for each SchemaEnum value; the ODBC table list also has only
        ' four columns, not the extra ones ADO's adSchemaTables gives (TABLE_GUID, DESCRIPTION,
        ' DATE_CREATED and the others).
        Dim sCollection As String = If(Schema = SchemaEnum.adSchemaColumns, "Columns", "Tables")
        Dim tbl As DataTable
        If sCollection = "Tables" AndAlso TypeOf _db Is System.Data.Odbc.OdbcConnection Then
            tbl = OdbcTables(If(CType(Restrictions, String()), {}))
        ElseIf Restrictions Is Nothing Then
            tbl = _db.GetSchema(sCollection)
        Else
            tbl = _db.GetSchema(sCollection, CType(Restrictions, String()))
        End If
        Dim rs As New Recordset
        rs.Load(tbl)
        Return rs
    End Function

    ' The tables of an ODBC connection as ADO lists them, from the driver's catalog function SQLTables: Mono's
    ' System.Data.Odbc has no schema metadata (its GetSchema throws).
    Private Function OdbcTables(aRestrictions As String()) As DataTable
        Dim tbl As New DataTable
        For Each sColumn In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
            tbl.Columns.Add(sColumn)
        Next
        Dim oHandle = _db.GetType.GetProperty("ConnectionHandle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(_db)
        Dim hStmt As IntPtr
        If SQLAllocHandle(3, CType(oHandle, Runtime.InteropServices.SafeHandle).DangerousGetHandle, hStmt) <> 0 Then Throw New InvalidOperationException("SQLAllocHandle failed")
        Try
            Dim restriction = Function(i As Integer) If(aRestrictions.Length > i, aRestrictions(i), Nothing)
            If SQLTables(hStmt, restriction(0), -3, restriction(1), -3, restriction(2), -3, restriction(3), -3) < 0 Then Throw New InvalidOperationException("SQLTables failed")
            Dim aBuffer(1023) As Byte
            Dim iFetch As Short = SQLFetch(hStmt)
            Do While iFetch = 0 OrElse iFetch = 1
                Dim aRow(3) As Object
                For i = 0 To 3
                    Dim iLength As IntPtr
                    SQLGetData(hStmt, CUShort(i + 1), 1, aBuffer, New IntPtr(aBuffer.Length), iLength)
                    aRow(i) = If(iLength.ToInt64 < 0, CObj(DBNull.Value), Text.Encoding.UTF8.GetString(aBuffer, 0, CInt(Math.Min(iLength.ToInt64, aBuffer.Length - 1))))
                Next
                tbl.Rows.Add(aRow)
                iFetch = SQLFetch(hStmt)
            Loop
        Finally
            SQLFreeHandle(3, hStmt)
        End Try
        Return tbl
    End Function

    <Runtime.InteropServices.DllImport("odbc32.dll")> Private Shared Function SQLAllocHandle(iType As Short, hInput As IntPtr, ByRef hOutput As IntPtr) As Short
    End Function
    <Runtime.InteropServices.DllImport("odbc32.dll", CharSet:=Runtime.InteropServices.CharSet.Ansi)> Private Shared Function SQLTables(hStmt As IntPtr, sCatalog As String, iCatalog As Short, sSchema As String, iSchema As Short, sTable As String, iTable As Short, sType As String, iType As Short) As Short
    End Function
    <Runtime.InteropServices.DllImport("odbc32.dll")> Private Shared Function SQLFetch(hStmt As IntPtr) As Short
    End Function
    <Runtime.InteropServices.DllImport("odbc32.dll")> Private Shared Function SQLGetData(hStmt As IntPtr, iColumn As UShort, iType As Short, aBuffer As Byte(), iBuffer As IntPtr, ByRef iLength As IntPtr) As Short
    End Function
    <Runtime.InteropServices.DllImport("odbc32.dll")> Private Shared Function SQLFreeHandle(iType As Short, hHandle As IntPtr) As Short
    End Function

    ''' <summary>
    ''' Always returns 1, where ADO returns the nesting level of the transaction just begun.
    ''' </summary>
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
