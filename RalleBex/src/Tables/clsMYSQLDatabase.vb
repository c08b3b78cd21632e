' Connects to a MySQL server through an ADO connection with client-side cursors and reports the
' outcome through _IsConnected and exceptions. NewConnect always builds a new connection from the
' GEMysqlParams string, while Reconnect reopens the existing connection with its stored string.
' GetFieldValue is not supported.
Imports RalleBex.Tables
Imports RalleBex.Common

Namespace Tables

	Public Class clsMYSQLDatabase
		'Need to keep for an internet connection
		Inherits clsDatabase
		''' <summary>
		''' Every failure path sets _IsConnected to False and ends in an exception whose message
		''' carries the cause; the outer exception does not keep the original as InnerException.
		''' </summary>
		Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean
			Try
				Dim myConnectionParams As GEMysqlParams = ConnectionParams
				Dim Connected As Boolean = False
				Dim PROFILE_ID As Integer

				_Connection = New ADODB.Connection
				_Connection.CursorLocation = ADODB.CursorLocationEnum.adUseClient

				PROFILE_ID = Val(PROFILE.Replace("Profiles\Profile", ""))
				' A freshly created connection starts closed, so this branch always attempts the
				' open.
				If _Connection.State < ADODB.ObjectStateEnum.adStateOpen Then
					Try
						_Connection.Open(myConnectionParams.ConnectionString)
					Catch ex As Exception
						_IsConnected = False
						Connected = False
						Throw (New Exception("Can't connect to mysql server" & vbCrLf & ex.Message, ex))
					End Try

				End If
				If _Connection.State = ADODB.ObjectStateEnum.adStateOpen Then

					Connected = True
					_IsConnected = True
				Else
					Connected = False
					_IsConnected = False
					Throw New Exception("Failed to connect to db " & Err.Description)
				End If
				Return Connected
			Catch ex As Exception
				_IsConnected = False
				Throw New Exception("Failed to connect to db " & ex.Message)
			End Try
		End Function

		Public Overrides Function Reconnect() As Boolean
			Try
				Dim Connected As Boolean = False
				' Needs the connection made by an earlier NewConnect, since a missing one ends in
				' the wrapped "Failed to connect" exception; an already open connection skips the
				' open and simply reports success.
				If _Connection.State < ADODB.ObjectStateEnum.adStateOpen Then
					Try
						_Connection.Open(_Connection.ConnectionString)
					Catch ex As Exception
						_IsConnected = False
						Connected = False
						Throw New Exception("Can't connect to mysql server" & vbCrLf & ex.Message, ex)
					End Try

				End If
				If _Connection.State = ADODB.ObjectStateEnum.adStateOpen Then
					Connected = True
					_IsConnected = True
				Else
					Connected = False
					_IsConnected = False
					Throw New Exception("Failed to connect to db " & Err.Description)
				End If
				Return Connected
			Catch ex As Exception
				_IsConnected = False
				Throw New Exception("Failed to connect to db " & ex.Message)
			End Try
		End Function


		Public Overrides Function GetFieldValue(ByVal sTable As String, ByVal sSearchField As String, ByVal sReturnField As String, ByVal sSearchValue As String) As String
			Throw New NotImplementedException
		End Function
	End Class

End Namespace
