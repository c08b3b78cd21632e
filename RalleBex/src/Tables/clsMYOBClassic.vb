' Connects to a MYOB data file through an ADO connection string and serves lookups and DataTables
' over it, using the base class's recordset machinery. NewConnect and Reconnect both clear every
' connection slot, switch logging to a MYOB-specific file and open it, and then open a
' client-cursor ADO connection. Reconnect reuses the string of the connection it replaces.
' Disconnect closes the log before the base class drops the connection.
Imports RalleBex.Tables
Imports RalleBex.Common
Imports ADODB
Imports DataRow = System.Data.DataRow
Imports System

Namespace Tables
	Public Class clsMYOBClassic
		'	MYOb 18 and earlier
		Inherits clsDatabase

		Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean
			' The parameters must be GEMYOB19Params; any other type fails this conversion, and the
			' failure surfaces as the outer "MYOB connection failed" exception.
			Dim myConnectionParams As GEMYOB19Params = ConnectionParams
			Try
				Dim Connected As Boolean = False
				' An empty Username returns False before any existing connection or log is
				' touched.
				If myConnectionParams.Username = "" Then
					Return False
				End If

				_Connection = Nothing
				_Connection_V2 = Nothing
				_ODBC_Connection = Nothing
				conMYOBODBCConnection = Nothing
				conMYOBDatabaseConnection = Nothing
				' Set before OpenLog so these changes go to their own file; if a log is already
				' open, OpenLog keeps the current file in use.
				_LOG_FILE_NAME = "VALRALIA-MYOB-LOG.TXT"
				If OpenLog() = False Then
					' If the log cannot be opened, the user decides whether to go on without
					' logging; answering No returns False.
					If MsgBox("Unable to open the MYOB log file. Changes in MYOB will not be logged.  " & vbCrLf &
					   "Do you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
						Return False
					End If
				End If
				_Connection = New Connection
				Try
					_Connection.ConnectionString = myConnectionParams.ConnectionString
					_Connection.CursorLocation = CursorLocationEnum.adUseClient
					_Connection.Open()
					System.Windows.Forms.Application.DoEvents()
					_IsConnected = True
					Connected = True
					Return Connected
				Catch ex As Exception
					' The text includes ex.Message but passes on only ex.InnerException, and the
					' outer catch wraps this again, so callers find the detail in the
					' InnerException's message.
					Throw New Exception("MYOB connection failed." & vbCrLf & vbCrLf &
												  "Please check the your connection settings and try again." & vbCrLf &
												  ex.Message, ex.InnerException)
				End Try
			Catch ex As Exception
				Throw New Exception("MYOB connection failed." & vbCrLf & vbCrLf &
											  "Please check the your connection settings and try again.", ex)
			End Try
		End Function

		Public Overrides Function Reconnect() As Boolean
			Try
				Dim Connected As Boolean = False
				Dim myConnectionString As String = ""
				' The old connection string is read before the field is cleared. With no previous
				' connection it stays empty, Open fails and the wrapped exception is raised.
				If _Connection IsNot Nothing Then
					myConnectionString = _Connection.ConnectionString
				End If
				_Connection = Nothing
				_Connection_V2 = Nothing
				_ODBC_Connection = Nothing
				conMYOBODBCConnection = Nothing
				conMYOBDatabaseConnection = Nothing
				_LOG_FILE_NAME = "VALRALIA-MYOB-LOG.TXT"
				If OpenLog() = False Then
					If MsgBox("Unable to open the MYOB log file. Changes in MYOB will not be logged.  " & vbCrLf &
					   "Do you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
						Return False
					End If
				End If
				_Connection = New Connection

				Try
					_Connection.ConnectionString = myConnectionString
					_Connection.CursorLocation = CursorLocationEnum.adUseClient
					_Connection.Open()
					System.Windows.Forms.Application.DoEvents()

					_IsConnected = True
					Connected = True
					Return Connected
				Catch ex As Exception
					Throw New Exception("MYOB connection failed." & vbCrLf & vbCrLf &
												  "Please check the your connection settings and try again." & vbCrLf &
												  ex.Message, ex.InnerException)
				End Try
			Catch ex As Exception
				Throw New Exception("MYOB connection failed." & vbCrLf & vbCrLf &
											  "Please check the your connection settings and try again.", ex)
			End Try
		End Function

		Public Overrides Function Disconnect() As Boolean
			' The log is closed first, then the base class rolls back and drops the connection.
			CloseLog()
			Return MyBase.Disconnect()
		End Function

		Public Overridable Function GetMyobFieldValue(ByVal strTable As String,
												  ByVal strSearchField As String,
												  ByVal strReturnField As String,
												  ByVal strValue As String) As String
			Dim myStr As String
			' The value is passed through clPrisaVel.AccessText before quoting, while the table
			' and field names are inserted as given; the alias lets the result be read by a fixed
			' name.
			myStr = "SELECT " & strReturnField & " AS ReturnedField FROM " & strTable &
					" WHERE " & strSearchField & " = '" & clPrisaVel.AccessText(strValue) & "';"
			Dim myRecordset As ADODB.Recordset
			myRecordset = GetRecordset(myStr)
			Try
				' Only the first matching row is used and no match gives an empty string; the
				' recordset is closed in either case.
				If Not myRecordset.EOF Then
					Return myRecordset.Fields("ReturnedField").Value.ToString()
				Else
					Return ""
				End If
			Finally
				myRecordset.Close()
			End Try
		End Function

		Public Overrides Function GetFieldValue(ByVal strTable As String, ByVal strSearchField As String,
		ByVal strReturnField As String, ByVal strValue As String) As String
			Return GetMyobFieldValue(strTable, strSearchField, strReturnField, strValue)
		End Function

		''' <summary>
		''' Base Disconnect also attempts a rollback, so a transaction begun here and left open is
		''' undone on disconnect.
		''' </summary>
		Public Overridable Sub BeginTrans()
			_Connection.BeginTrans()
		End Sub

		Public Overridable Sub RollBackTrans()
			_Connection.RollbackTrans()
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub


		Public Overrides Function getDataTable(ByVal strSQL As String, Optional ByVal Params As String = "") As DataTable
			' Goes through the timed GetRecordset, so query errors arrive as the "Can't get
			' Recordset" exception.
			Return ConvertRecordSetToDataTable(GetRecordset(strSQL, Params))
		End Function
	End Class

End Namespace
