' Base class for the program's database back ends. It holds an ADO connection plus slots for other
' connection kinds, runs SQL, fetches recordsets under a timeout, reads column schemas and writes
' an optional text log. Subclasses supply NewConnect, Reconnect and GetFieldValue, and they set
' _IsConnected; ExecuteSQL, GetRecordset and GetTablesSchema return early until that flag is true.
' GetRecordset opens the recordset on a worker thread through AsyncGetRecordset, and its
' ThreadComplete event pushes iCurrentRun to the timeout so the waiting loop stops. Logging state
' lives in the _LOG_* fields: OpenLog creates or appends the file, WriteToLog opens it lazily, and
' CloseLog writes an end marker and releases the handle.
Imports System.Data.Common
Imports PrisaVel
Imports RalleBex.Common

Namespace Tables
	Public MustInherit Class clsDatabase
		Protected clNSErrorHandler As New clsNSErrorHandler
		Protected clEncryption As New Crypting
		Protected cmd As DbCommand  'command to be executed when a recordset is requested
		Protected myData As New DataTable	'Which table to update

		Protected _LOG_FILE_LOCATION As String
		Protected _ENABLE_LOGGING As Boolean = False
		Protected _LOG_REPLACE As Boolean = False
		Protected _LOG_APPEND_TIMESTAMP As Boolean = False
		Public Enum LogStatus As Integer
			Closed = 0
			Open = 1
		End Enum
		Protected _LOG_STATUS As LogStatus = LogStatus.Closed
		Protected _LOG_FILE_NAME As String = "VALRALIA-LOG.TXT"
		Protected _LOG_FILED_HANDLE As System.IO.FileStream
		Protected _IsConnected As Boolean = False
		''' <summary>
		''' Wait counter shared between GetRecordset's polling loop on the calling thread and
		''' ASyncRecordComplete on the worker thread; reaching iTIMEOUT ends the wait.
		''' </summary>
		Protected iCurrentRun As Integer = 0
		''' <summary>
		''' Declared WithEvents so the Handles clause on ASyncRecordComplete follows each new
		''' instance that GetRecordset assigns here.
		''' </summary>
		Protected WithEvents rAsyncRecordset As AsyncGetRecordset

		'Class to handle getting the recordset
		Public Class AsyncGetRecordset
			'Access properties
			Public strSQL As String
			''' <summary>
			''' Created by the caller and opened here forward-only and read-only; the same object
			''' comes back through both this field and the event.
			''' </summary>
			Public rstReturnValue As ADODB.Recordset
			Public ADODBConnection As ADODB.Connection
			Public exError As Exception

			''' <summary>
			''' Runs on a worker thread. ThreadComplete is raised when Open finishes. An error is
			''' kept in exError so that the waiting caller can report it.
			''' </summary>
			Public Sub BackgroundGetRecordset()
				' ThreadComplete is raised on both paths, so a failed Open still ends the caller's
				' wait at once. The filter skips ThreadAbortException so the Abort issued after
				' the wait is not stored as a query error.
				Try
					rstReturnValue.Open(strSQL, ADODBConnection, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
					RaiseEvent ThreadComplete(rstReturnValue)
				Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
					exError = ex
					RaiseEvent ThreadComplete(rstReturnValue)
				End Try
			End Sub
			Public Event ThreadComplete(ByVal rstReturnValue As ADODB.Recordset)
		End Class

		Protected Sub ASyncRecordComplete(ByVal rstReturnValue As ADODB.Recordset) Handles rAsyncRecordset.ThreadComplete
			' Runs on the worker thread. Interlocked.Exchange sets the counter straight to
			' iTIMEOUT, so the polling loop in GetRecordset exits on its next check instead of
			' waiting out the timeout.
			System.Threading.Interlocked.Exchange(iCurrentRun, iTIMEOUT)
		End Sub

		Protected Function ChangeRecordsetToDataTable(ByVal ColumnsSchema As ADODB.Recordset) As DatabaseField()
			Dim i As Integer = 0
			Dim clField As ADODB.Field, typeField As DatabaseField
			' The array is sized Count + 1 and filled from index 1, so index 0 keeps its default;
			' the two GetColumnNames functions use the same layout. Example: three fields give an
			' array of four, with entries in slots 1 to 3.
			Dim sFields(ColumnsSchema.Fields.Count) As DatabaseField

			For Each clField In ColumnsSchema.Fields
				i += 1
				typeField.FieldName = clField.Name.ToString
				' Stores the ADO type enum name as text, whereas GetColumnNamesFromRecordset
				' stores the DATA_TYPE value.
				typeField.FieldType = clField.Type.ToString
				typeField.FieldSize = clField.DefinedSize

				sFields(i) = typeField
			Next

			Return sFields
		End Function

		Public MustOverride Function GetFieldValue(ByVal sTable As String, ByVal sSearchField As String, ByVal sReturnField As String, ByVal sSearchValue As String) As String

		Public MustOverride Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean

		Public MustOverride Function Reconnect() As Boolean

		''' <summary>
		''' Connects with the settings this connection already holds.
		''' </summary>
		Public Overridable Function Connect() As Boolean
			Return Reconnect()
		End Function

		Public Sub New()
			' Copies the key held by clPrisaVel into the encryption helper; the RegistryKey setter
			' keeps the two matched afterwards.
			clEncryption.RegistryKey = RegistryKey
		End Sub


		Protected HASObj As Object
		Public _Connection As ADODB.Connection
		Public _LogErrors As New clsErrorLogging
		Public Property LogErrors() As clsErrorLogging
			'So that this can be set outside the class
			Get
				Return _LogErrors
			End Get
			Set(ByVal value As clsErrorLogging)
				_LogErrors = value
			End Set
		End Property

		Public _Connection_V2 As DbConnection
		Public _ODBC_Connection As System.Data.Odbc.OdbcConnection
		Public _NetsuiteConnection As clsUSNetsuiteService
		Public _WooCommerceConnection As WooCommerceNET.RestAPI
		Public _WordpressConnection As WooCommerceNET.RestAPI
		Public _XeroConnection As clsUSXeroService
		Public _BRIVODEX_CONNECTION As Object
		''' <summary>
		''' Holds "Profiles\" plus the CurrentProfile value read through clPrisaVel.GetReg. When the
		''' "{No Profile}" default comes back, the Replace turns the whole string into "". Example:
		''' a value of Profile3 gives "Profiles\Profile3".
		''' </summary>
		Public PROFILE As String =
		  ("Profiles\" & clPrisaVel.GetReg("Profiles", "CurrentProfile", "{No Profile}")).ToString() _
			.Replace("Profiles\{No Profile}", "")
		Public _credentials As MYOB.AccountRight.SDK.CompanyFileCredentials
		Public _configuration As MYOB.AccountRight.SDK.ApiConfiguration
		Public _cfService As MYOB.AccountRight.SDK.Services.CompanyFileService
		Public _company_file As MYOB.AccountRight.SDK.Contracts.CompanyFile
		Public _oauth_key As MYOB.AccountRight.SDK.IOAuthKeyService = Nothing
		Public _web_factory As MYOB.AccountRight.SDK.IWebRequestFactory = Nothing
		Public _oAuthKeyService As MYOB.AccountRight.SDK.IOAuthKeyService


		'	Set the _RegistryKey
		Public Property RegistryKey() As String
			Get
				'  return value
				Return clPrisaVel.RegistryKey
			End Get
			Set(value As String)
				clPrisaVel.RegistryKey = value
				clEncryption.RegistryKey = value
			End Set
		End Property

		Public Overridable Property _LogFileLocation() As String
			Get
				Return _LOG_FILE_LOCATION
			End Get
			Set(ByVal strValue As String)
				_LOG_FILE_LOCATION = strValue
			End Set
		End Property


		Public Overridable Property _EnableLogging() As Boolean
			Get
				Return _ENABLE_LOGGING
			End Get
			Set(ByVal bolValue As Boolean)
				_ENABLE_LOGGING = bolValue
			End Set
		End Property

		Public Overridable Property _ReplaceLogfile() As Boolean
			Get
				Return _LOG_REPLACE
			End Get
			Set(ByVal bolValue As Boolean)
				_LOG_REPLACE = bolValue
			End Set
		End Property

		Public Overridable Property _AppendLogTimestamp() As Boolean
			Get
				Return _LOG_APPEND_TIMESTAMP
			End Get
			Set(ByVal bolValue As Boolean)
				_LOG_APPEND_TIMESTAMP = bolValue
			End Set
		End Property

		Public Overridable ReadOnly Property _LogStatus() As LogStatus
			Get
				Return _LOG_STATUS
			End Get
		End Property

		''' <summary>
		''' Declared without a type, so it returns Object; in the code shown, only the subclass
		''' connect methods set the flag true.
		''' </summary>
		Public ReadOnly Property IsConnected()
			Get
				Return _IsConnected
			End Get
		End Property

		''' <summary>
		''' Disconnect runs this on a separate thread so that a Close that hangs can be abandoned;
		''' any error from Close is ignored.
		''' </summary>
		Protected Overridable Sub BackgroundProcess()
			Try
				_Connection.Close()
			Catch ex As Exception
			End Try
		End Sub

		Public Overridable Function OpenLog() As Boolean
			Dim LogFilePath As String
			Dim LogFile As String
			Try
				LogFilePath = Trim(Me._LogFileLocation)
				LogFile = _LOG_FILE_NAME
				' Ensures a trailing backslash so the file name can be appended directly; an empty
				' location becomes "\".
				If clPrisaVel.Right(LogFilePath, 1) <> "\" Then
					LogFilePath = LogFilePath & "\"
				End If
				If _LOG_APPEND_TIMESTAMP Then
					' Prefixes year, month and day without zero padding, so a new file is used
					' each day and single-digit months or days give shorter names.
					LogFile = Now.Year & "-" & Now.Month & "-" & Now.Day & "-" & LogFile
				End If
				' When logging is off, or the log is already open, nothing is touched and True is
				' returned.
				If _ENABLE_LOGGING And _LOG_STATUS = LogStatus.Closed Then
					If System.IO.Directory.Exists(LogFilePath) = False Then
						Return False
					End If
					' A missing file, or _LOG_REPLACE, creates the file anew and truncates any old
					' one; otherwise the handle appends.
					If System.IO.File.Exists(LogFilePath & LogFile) = False Or _LOG_REPLACE = True Then
						_LOG_FILED_HANDLE = System.IO.File.Create(LogFilePath & LogFile)
					Else
						_LOG_FILED_HANDLE = System.IO.File.Open(LogFilePath & LogFile, System.IO.FileMode.Append)
					End If
					' Status must be Open before the start line is written, or WriteToLog would
					' call OpenLog again.
					_LOG_STATUS = LogStatus.Open
					Try
						WriteToLog("Start of Log - " & Now.ToString() & vbCrLf)
						Return True
					Catch ex As Exception
					End Try
				Else
					Return True
				End If
			Catch ex As Exception
				' Any failure, such as an unwritable path, leaves the log Closed, so the next
				' WriteToLog tries the open again.
				_LOG_STATUS = LogStatus.Closed
				Return False
			End Try

		End Function

		Public Function WriteToLog(ByVal Value As String) As Boolean
			Try
				If _ENABLE_LOGGING Then
					' Opens the log on first use; if that open fails, the status stays Closed and
					' False is returned.
					If _LOG_STATUS = LogStatus.Closed Then
						OpenLog()
					End If
					If _LOG_STATUS = LogStatus.Closed Then
						Return False
					End If
					If (_LOG_FILED_HANDLE.CanWrite) Then
						' GetBytes emits no byte-order mark, so each call writes just the given
						' text with no separator added.
						Dim myEncoder As System.Text.UTF8Encoding = New System.Text.UTF8Encoding(True)
						Dim Bytes() As Byte
						Bytes = myEncoder.GetBytes(Value)
						_LOG_FILED_HANDLE.Write(Bytes, 0, Bytes.Length)
						Return True
					Else
						Return False
					End If
				Else
					' Disabled logging counts as success, so callers need not check the flag.
					Return True
				End If
			Catch ex As Exception
				Return False
			End Try
		End Function

		Public Overridable Function CloseLog() As Boolean
			Try
				Try
					' If the log is Closed while logging is on, this write first reopens it
					' through OpenLog, so the file gets both a start and an end marker before it
					' is closed.
					WriteToLog(vbCrLf & "End of Log - " & Now.ToString() & vbCrLf & vbCrLf)
				Catch ex As Exception
				End Try
				If Not IsNothing(_LOG_FILED_HANDLE) Then _LOG_FILED_HANDLE.Close()
				_LOG_STATUS = LogStatus.Closed
				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function

		Public Overridable Function Disconnect() As Boolean
			Try
				If Not _Connection Is Nothing Then
					Dim WorkerThread As System.Threading.Thread
					Try
						' Any open transaction is rolled back first; an error from this attempt is
						' ignored.
						_Connection.RollbackTrans()
					Catch ex As Exception
					End Try

					Try
						WorkerThread = New System.Threading.Thread(AddressOf BackgroundProcess)
						WorkerThread.Start()
						' The caller always waits four seconds before aborting the worker, so
						' Disconnect takes at least that long whether Close finishes quickly or
						' hangs.
						System.Threading.Thread.Sleep(4000)
						WorkerThread.Abort()
						_Connection = Nothing
					Catch ex As Exception
						_LogErrors.AddGenericError(ex, "clsDatabase", "Disconnect", ErrorSeverity.MinorError, "Unable to disconnect from Database", "")
						Return False
					End Try
				End If
			Catch ex As Exception
				Return False
			End Try
			Return True

		End Function

		Public Overridable Function ExecuteSQL(ByVal strSQL As String, Optional ByVal bolUpdateduplicates As Boolean = False) As Boolean
			'	This executes an SQL command
			If Not _IsConnected Then Return False

			Try
				_Connection.Execute(strSQL)

			Catch ex As Exception
				Throw (New Exception("Can't execute SQL" & vbCrLf & ex.Message, ex))
			End Try

			' True only when the connection's Errors collection is empty after Execute; a
			' disconnected state gives False without running anything.
			Return _Connection.Errors.Count = 0
		End Function

		Public Shared Function ConvertToRecordset(ByVal inTable As DataTable) As ADODB.Recordset
			Try

				' Any conversion error is swallowed and Nothing is returned, so callers must test
				' for Nothing.
				Return ConvertDataTableToRecordset(inTable)

			Catch ex As Exception
				Return Nothing
			End Try
		End Function

		Public Overridable Function GetRecordset(ByVal strSQL As String, Optional ByVal Params As String = "") As ADODB.Recordset
			'	Get the recordset
			If Not _IsConnected Then Return Nothing

			iCurrentRun = 0
			Dim iAttempts As Integer = 0
			Dim rstReturnValue As New ADODB.Recordset
			Dim workerThread As System.Threading.Thread
			Try
				rAsyncRecordset = New AsyncGetRecordset
				workerThread = New System.Threading.Thread(AddressOf rAsyncRecordset.BackgroundGetRecordset)
				'Assign the properties
				With rAsyncRecordset
					.strSQL = strSQL
					.ADODBConnection = _Connection
					.rstReturnValue = rstReturnValue
				End With
				' Each pass of the loop below adds one to iCurrentRun and then sleeps ten 100 ms
				' slices, so the counter tracks roughly elapsed seconds and the wait lasts about
				' iTIMEOUT seconds unless ASyncRecordComplete ends it sooner. Example: after three
				' passes with no completion, about three seconds have passed and iCurrentRun is 3.
				workerThread.Start()
				'Loop for the required timeout
				Do Until iCurrentRun >= iTIMEOUT
					'Allow other events to run
					System.Windows.Forms.Application.DoEvents()
					'Increment the run counter
					System.Threading.Interlocked.Increment(iCurrentRun)
					'If it has finished then we don't need to continue
					If iCurrentRun < iTIMEOUT Then
						'Sleep for up to a second
						iAttempts = 1
						Do
							' Checked on every slice, so a completion stops the sleeping within
							' about 100 ms.
							If iCurrentRun < iTIMEOUT Then
								'Sleep for 100 milliseconds
								System.Threading.Thread.Sleep(100)
								System.Windows.Forms.Application.DoEvents()
							End If
							iAttempts += 1
						Loop Until iAttempts > 10
					End If
					System.Windows.Forms.Application.DoEvents()
				Loop
				'	Abort it in case it is blocking
				workerThread.Abort()
				' An Open error caught on the worker is rethrown here, and the catch below then
				' wraps it.
				If rAsyncRecordset.exError IsNot Nothing Then Throw rAsyncRecordset.exError
				'Get the recordset
				rstReturnValue = rAsyncRecordset.rstReturnValue
				' Skipped for an empty result, which is returned positioned at EOF.
				If Not rstReturnValue.EOF Then
					'This forces the correct count of recs
					rstReturnValue.MoveLast()
					rstReturnValue.MoveFirst()
				End If
				Return rstReturnValue

			Catch ex As Exception
				Throw (New Exception("Can't get Recordset" & vbCrLf & ex.Message, ex))
			End Try
		End Function

		''' <summary>
		''' This base version always returns Nothing; subclasses that can build a DataTable override
		''' it.
		''' </summary>
		Public Overridable Function getDataTable(ByVal strSQL As String, Optional ByVal Params As String = "") As DataTable
			'	Get the table
			Return Nothing
		End Function

		Public Function GetTablesSchema(ByVal sTableName As String) As DatabaseField()
			'	Get the schema for the specified database
			If Not _IsConnected Then Return Nothing

			Try
				' Attempts run in this order: ADO column schema, the fields of a SELECT *, the
				' DbConnection, then ODBC. When _Connection is set, the last two are never
				' reached, because the second ADO attempt returns either way.
				If Not _Connection Is Nothing Then
					'Try getting the fields
					Try
						' The restrictions are catalog, schema and table name, so only the columns
						' of sTableName come back; any error falls through to the SELECT *
						' attempt.
						Dim ColumnsSchema As ADODB.Recordset = _Connection.OpenSchema(ADODB.SchemaEnum.adSchemaColumns, New String() {Nothing, Nothing, sTableName})
						Return GetColumnNamesFromRecordset(ColumnsSchema)
					Catch ex As Exception
					End Try
					'Try getting the schema by all the fields
					Try
						Dim ColumnsSchema As ADODB.Recordset
						' The query runs only so its result's field definitions can be read; a
						' failure here returns Nothing without trying the other connections.
						ColumnsSchema = _Connection.Execute("SELECT * FROM " & sTableName & ";")
						Return ChangeRecordsetToDataTable(ColumnsSchema)

					Catch ex As Exception
						Return Nothing
					End Try
				End If
				If Not _Connection_V2 Is Nothing Then
					'If the v2 connection is active then use that
					Dim Schema As DataTable = _Connection_V2.GetSchema("Columns", New String() {Nothing, Nothing, sTableName})
					Return GetColumnNamesFromDataTable(Schema)
				End If
				If Not _ODBC_Connection Is Nothing Then
					'If the ODBC connection is active then use that
					Dim Schema As DataTable = _ODBC_Connection.GetSchema("Columns", New String() {Nothing, Nothing, sTableName})
					Return GetColumnNamesFromDataTable(Schema)
				End If
				' Reached only when none of the three connection fields is set.
				_LogErrors.AddGenericError(Nothing, "clsDatabase", "GetTablesSchema", ErrorSeverity.MajorError, "Call to ExecuteSQL but there was no connection set. Aborted.", "")
				Return Nothing
			Catch ex As Exception
				'Unhandled error, just return nothing
				_LogErrors.AddGenericError(ex, "clsDatabase", "GetTablesSchema", ErrorSeverity.MinorError, "Unhandled error determining fields for the table " & sTableName, "")
				Return Nothing
			End Try
		End Function


		Private Function GetColumnNamesFromRecordset(ByVal ColumnsSchema As ADODB.Recordset) As DatabaseField()
			Dim i As Integer = 0
			Dim sFields(ColumnsSchema.RecordCount) As DatabaseField
			Dim typeField As DatabaseField
			While Not ColumnsSchema.EOF
				i += 1
				typeField.FieldName = ColumnsSchema.Fields("COLUMN_NAME").Value.ToString() 'Name
				typeField.FieldType = ColumnsSchema.Fields("DATA_TYPE").Value
				' A DBNull length becomes 0, and lengths above Integer.MaxValue are capped.
				' Example: a reported 4294967295 becomes 2147483647.
				typeField.FieldSize = If(IsDBNull(ColumnsSchema.Fields("CHARACTER_MAXIMUM_LENGTH").Value), 0, CInt(Math.Min(CLng(ColumnsSchema.Fields("CHARACTER_MAXIMUM_LENGTH").Value), Integer.MaxValue)))
				sFields(i) = typeField
				ColumnsSchema.MoveNext()
			End While
			Return sFields
		End Function

		Private Function GetColumnNamesFromDataTable(ByVal table As DataTable) As DatabaseField()
			Dim i As Integer = 0
			Dim sFields(table.Rows.Count) As DatabaseField
			Dim typeField As DatabaseField
			For Each row As DataRow In table.Rows
				i += 1
				typeField.FieldName = row("COLUMN_NAME").ToString()
				' DATA_TYPE is stored as text, and FieldSize is not assigned in this function.
				typeField.FieldType = row("DATA_TYPE").ToString()
				sFields(i) = typeField
			Next
			Return sFields

		End Function

	End Class

End Namespace
