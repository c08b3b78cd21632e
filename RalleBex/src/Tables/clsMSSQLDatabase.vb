' Opens an ADO connection to a SQL Server database and reports success as a Boolean instead of
' raising errors. NewConnect builds a fresh client-cursor connection from the connection string in
' the parameters. Reconnect reopens that same connection object with the string it stored, so
' NewConnect must run first. Open failures leave _IsConnected False and return False, and any
' other exception is also turned into False.
Imports PrisaVel

Namespace Tables

    Public Class clsMSSQLDatabase

        Inherits clsDatabase

        Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean
            Dim bConnected As Boolean

            Try
                Dim CompanyParams As GEMSSQLConnectionParams
                CompanyParams = ConnectionParams
                bConnected = False
                _Connection = New ADODB.Connection
                _Connection.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If _Connection.State < 1 Then
                    Try
                        _Connection.Open(CompanyParams.ConnectionString)
                    Catch ex As Exception
                        bConnected = False
                        _IsConnected = False
                        ' Exit Function returns the function's unassigned result, which is False,
                        ' so the caller gets no error detail.
                        Exit Function
                    End Try
                End If
                If _Connection.State = ADODB.ObjectStateEnum.adStateOpen Then
                    bConnected = True
                    _IsConnected = True
                Else
                    bConnected = False
                    _IsConnected = False
                    ' The outer Catch below catches this exception, so it only routes the not-open
                    ' case to a False result.
                    Throw New Exception("Failed to connect to db " & Err.Description)
                End If
                NewConnect = bConnected
            Catch ex As Exception
                NewConnect = False
            End Try

        End Function

        Public Overrides Function Reconnect() As Boolean
            Try
                Dim bConnected As Boolean
                bConnected = False
                ' If NewConnect never ran, reading State on Nothing throws and the outer Catch
                ' returns False, with _IsConnected left as it was.
                If _Connection.State < 1 Then
                    Try
                        _Connection.Open(_Connection.ConnectionString)
                    Catch ex As Exception
                        bConnected = False
                        _IsConnected = False
                        Exit Function
                    End Try
                End If
                If _Connection.State = ADODB.ObjectStateEnum.adStateOpen Then
                    bConnected = True
                    _IsConnected = True
                Else
                    bConnected = False
                    _IsConnected = False
                    Throw New Exception("Failed to connect to db " & Err.Description)
                End If
                Reconnect = bConnected
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Overrides Function GetFieldValue(sTable As String, sSearchField As String, sReturnField As String, sSearchValue As String) As String
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
