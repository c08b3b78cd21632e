' Opens an ADO connection for CSV data from the connection string in its parameters and marks the
' object connected once ADO reports it open. A connection that fails to open or does not reach the
' open state is raised as an exception, so NewConnect either returns True or throws.
Imports PrisaVel

Namespace Tables

    Public Class clsCSVFile

        Inherits clsDatabase

        Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean
            Try
                ' The cast is inside the Try, so a wrong parameter type is also reported as a
                ' failed connect.
                Dim CompanyParams As GECSVConnectionParams = ConnectionParams
                _IsConnected = False
                Dim bConnected As Boolean
                bConnected = False
                _Connection = New ADODB.Connection
                _Connection.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If _Connection.State < 1 Then
                    _Connection.Open(CompanyParams.ConnectionString)
                End If
                If _Connection.State = ADODB.ObjectStateEnum.adStateOpen Then
                    bConnected = True
                    _IsConnected = True
                Else
                    bConnected = False
                    _IsConnected = False
                    Throw New Exception("Failed to connect to db, " & vbCrLf)
                End If
                Return bConnected
            Catch ex As Exception
                ' The rethrown exception carries the original message text but no inner exception.
                Throw New Exception("Failed to connect to db, " & ex.Message & vbCrLf)
            End Try
        End Function

        Public Overrides Function Reconnect() As Boolean
            Try
                ' Reconnect returns False only when NewConnect has never built a connection.
                ' Otherwise it reopens a closed connection with its stored string, or it throws.
                If IsNothing(_Connection) Then Return False
                _IsConnected = False
                Dim bConnected As Boolean
                bConnected = False
                If _Connection.State < 1 Then
                    _Connection.Open(_Connection.ConnectionString)
                End If
                If _Connection.State = ADODB.ObjectStateEnum.adStateOpen Then
                    bConnected = True
                    _IsConnected = True
                Else
                    bConnected = False
                    _IsConnected = False
                    Throw New Exception("Failed to connect to db, " & vbCrLf)
                End If
                Return bConnected
            Catch ex As Exception
                Throw New Exception("Failed to connect to db, " & ex.Message & vbCrLf)
            End Try
        End Function

        Public Overrides Function GetFieldValue(sTable As String, sSearchField As String, sReturnField As String, sSearchValue As String) As String
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
