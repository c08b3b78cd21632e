' Opens an ADO connection to an Access database from a connection string and reads from it. Query
' results are copied into a detached DataTable through an OLE DB adapter, and table names come
' from the ADO schema recordset. NewConnect must run before Reconnect, getDataTable or getTables,
' because each of them uses the _Connection it builds. Reconnect reopens that connection with its
' own stored connection string. Connection failures reach the caller as exceptions, while
' getDataTable turns any failure into Nothing.
Imports System.Data.OleDb
Imports PrisaVel
Imports RalleBex.Common

Namespace Tables

    Public Class clsAccessDatabase

        Inherits clsDatabase

        Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean
            ' The cast sits outside the Try, so a parameter object of another type raises the cast
            ' error straight to the caller instead of the wrapped connect error.
            Dim CompanyParams As GEAccessConnectionParams = ConnectionParams
            Try
                _IsConnected = False
                Dim bConnected As Boolean
                bConnected = False
                _Connection = New ADODB.Connection
                ' Recordsets opened on this connection take the client-side cursor location set
                ' here.
                _Connection.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' A new ADO connection starts closed (state 0), so this test passes on each fresh
                ' connect.
                If _Connection.State < 1 Then
                    Try
                        _Connection.Open(CompanyParams.ConnectionString)
                    Catch ex As Exception
                        bConnected = False
                        ' The outer Catch wraps this once more. The caller sees both prefixes and
                        ' the provider text in the message, and the provider's own exception as
                        ' the inner exception.
                        Throw New Exception("Can't connect to access db " & vbCrLf & ex.Message, ex)
                    End Try
                End If
                ' True only when ADO reports the open state, and _IsConnected always mirrors the
                ' returned value.
                If _Connection.State = ADODB.ObjectStateEnum.adStateOpen Then
                    bConnected = True
                    _IsConnected = True
                Else
                    bConnected = False
                    _IsConnected = False

                End If
                Return bConnected
            Catch ex As Exception
                Throw New Exception("Failed to connect to db, " & vbCrLf & ex.Message, ex.InnerException)
            End Try
        End Function

        Public Overrides Function Reconnect() As Boolean
            Try
                _IsConnected = False
                ' Without a prior NewConnect there is nothing to reopen, so this returns False
                ' rather than throwing.
                If IsNothing(_Connection) Then Return False
                Dim bConnected As Boolean
                bConnected = False
                ' An already open connection is left untouched and reported as connected. Only a
                ' closed one is reopened, with the connection string it was first opened with.
                If _Connection.State < 1 Then
                    Try
                        _Connection.Open(_Connection.ConnectionString)
                    Catch ex As Exception
                        bConnected = False
                        Throw New Exception("Can't connect to access db " & vbCrLf & ex.Message, ex)
                    End Try
                End If
                If _Connection.State = ADODB.ObjectStateEnum.adStateOpen Then
                    bConnected = True
                    _IsConnected = True
                Else
                    bConnected = False
                    _IsConnected = False
                End If
                Return bConnected
            Catch ex As Exception
                Throw New Exception("Failed to connect to db, " & vbCrLf & ex.Message, ex.InnerException)
            End Try
        End Function

        Public Overrides Function getDataTable(strSQL As String, Optional Params As String = "") As DataTable
            Try
                ' The first Access instance to run a query registers itself as the shared
                ' DatabaseFunctions.conAccessConnection, and later instances leave that
                ' registration in place.
                If IsNothing(DatabaseFunctions.conAccessConnection) Then
                    DatabaseFunctions.conAccessConnection = Me
                End If
                Dim rs As New ADODB.Recordset
                ' A static, read-only recordset is enough because the rows are only copied out,
                ' never edited through ADO.
                rs.Open(strSQL, _Connection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
                Dim MyDataAdapter As New OleDbDataAdapter
                Dim table As DataTable = New DataTable
                ' The Finally closes the recordset even when Fill fails, and the DataTable keeps
                ' its copied rows after the close.
                Try
                    MyDataAdapter.Fill(table, rs)
                Finally
                    If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
                End Try
                Return table
            Catch ex As Exception
                ' Any failure, such as bad SQL or a closed connection, yields Nothing, so callers
                ' must test the result before use.
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Lists every table name the ADO schema reports, whatever its TABLE_TYPE. Any failure
        ''' is passed on to the caller.
        ''' </summary>
        Public Overridable Function getTables() As List(Of String)
            Try
                Dim tables As New List(Of String)
                Dim rsTables As ADODB.Recordset = _Connection.OpenSchema(ADODB.SchemaEnum.adSchemaTables)
                Do Until rsTables.EOF
                    tables.Add(rsTables("TABLE_NAME").Value.ToString)
                    rsTables.MoveNext()
                Loop
                rsTables.Close()
                Return tables
            Catch ex As Exception
                Throw
            End Try
        End Function

        Public Overridable Function CheckIfTableExists(sTableName As String) As Boolean
            Try
                Dim sTables As List(Of String) = getTables()
                For Each sTable In sTables
                    ' Names are compared upper-cased and trimmed, so "orders " matches a table
                    ' ORDERS. The schema is read again on each call.
                    If sTable.ToUpper.Trim = sTableName.ToUpper.Trim Then Return True
                Next
                Return False
            Catch ex As Exception
                Throw
            End Try
        End Function

        Public Overrides Function GetFieldValue(sTable As String, sSearchField As String, sReturnField As String, sSearchValue As String) As String
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
