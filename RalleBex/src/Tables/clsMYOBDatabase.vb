' Connects to MYOB over ODBC through ADO, reading every connection setting from the profile's MYOB
' registry section, and runs single-value lookups and transaction calls on that connection.
' NewConnect and Reconnect both rebuild the connection from scratch through Connect. Disconnect
' closes the MYOB log before the base disconnect. Connect must succeed before the lookup or
' transaction methods are used, since they work on _Connection.
Imports RalleBex.Common.DatabaseFunctions

Namespace Tables
Public Class clsMYOBDatabase
    Inherits clsDatabase

    Public Overrides Function Connect() As Boolean
        Try
            ' An empty MYOUsername setting means MYOB is not set up, so Connect returns False
            ' before touching any existing connection.
            If clPrisaVel.GetReg(PROFILE & "\MYOB", "MYOUsername", "") = "" Then Return False
            ' Every connection reference is dropped first, so each call builds a new connection.
            _Connection = Nothing
            _Connection_V2 = Nothing
            _ODBC_Connection = Nothing
            conMYOBODBCConnection = Nothing
            conMYOBDatabaseConnection = Nothing

            Dim strFilename As String = "VALRALIA-MYOB-LOG.TXT"
            _LOG_FILE_NAME = strFilename

            ' A log that cannot be opened is not fatal; the user chooses whether to go on without
            ' logging.
            If OpenLog() = False Then
                If MsgBox("Unable to open the MYOB log file. Changes in MYOB will not be logged.  " & vbCrLf & "Do you wish to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return False
                End If
            End If

            _Connection = New ADODB.Connection()

            Try
                Dim strMYOPath As String = clPrisaVel.GetReg(PROFILE & "\MYOB", "MYOFile", "C:\Accounting18\")
                Dim strMYOExePath As String = clPrisaVel.GetReg(PROFILE & "\MYOB", "EXEName", "C:\Accounting18\myob.exe")
                Dim strMYOUsername As String = clPrisaVel.GetReg(PROFILE & "\MYOB", "MYOUsername", "Administrator")
                ' The stored password is passed through clEncryption.decrypt_string before use.
                Dim strMYOPassword As String = clEncryption.decrypt_string(clPrisaVel.GetReg(PROFILE & "\MYOB", "MYOPassword", ""))

                Dim strDriver As String = clPrisaVel.GetReg(PROFILE & "\MYOB", "MYODriver", "")

                Dim strKEY = "YOUR_MYOB_ODBC_KEY"

                _Connection.ConnectionString = "Driver={" & strDriver & "}" _
                    & ";Database=" & strMYOPath _
                    & ";TYPE=MYOB" _
                    & ";UID=" & strMYOUsername _
                    & ";PWD=" & strMYOPassword _
                    & ";KEY=" & strKEY _
                    & ";ACCESS_TYPE=READ_WRITE" _
                    & ";HOST_EXE_PATH=" & strMYOExePath _
                    & ";IDENTIFY_BY=RECORD_ID" _
                    & ";DRIVER_COMPLETION=DRIVER_PROMPT" _
                    & ";SQL_LOGIN_TIMEOUT=30" _
                    & ";SUPPRESS_WARNINGS=TRUE" _
                    & ";NETWORK_PROTOCOL=TCPIP;"

                ' Open gets empty credentials and -1 for options because the user, password and
                ' other settings are already in the connection string.
                _Connection.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                _Connection.Open("", "", "", -1)
                ' DoEvents lets the Windows Forms message queue run after the connection opens,
                ' keeping the interface responsive.
                Windows.Forms.Application.DoEvents()

                _IsConnected = True
                Return True
            Catch excMyobInitialConnect As System.Exception
                ' The outer Catch catches this exception again, so callers receive the generic
                ' message with this exception as its InnerException.
                Throw New Exception("MYOB connection failed." & vbCrLf & vbCrLf & "Please check the your connection settings and try again." & vbCrLf & excMyobInitialConnect.Message, excMyobInitialConnect.InnerException)
            End Try

        Catch excDBConnect As System.Exception
            Throw New Exception("MYOB connection failed." & vbCrLf & vbCrLf & "Please check the your connection settings and try again.", excDBConnect)
        End Try
    End Function

    ''' <summary>
    ''' The settings come from the profile's registry section, so the parameters are not read.
    ''' </summary>
    Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean
        Return Connect()
    End Function

    Public Overrides Function Reconnect() As Boolean
        Return Connect()
    End Function

    Public Overrides Function GetFieldValue(ByVal sTable As String, ByVal sSearchField As String, ByVal sReturnField As String, ByVal sSearchValue As String) As String
        Return GetMyobFieldValue(sTable, sSearchField, sReturnField, sSearchValue)
    End Function

    Public Overrides Function Disconnect() As Boolean
        CloseLog()
        Return MyBase.Disconnect()
    End Function

    ''' <summary>
    ''' The return column is aliased ReturnedField so it can be read by one fixed name. Only the
    ''' search value goes through clPrisaVel.AccessText; table and field names are inserted as
    ''' given. With no matching row the result is empty text, the same as for an empty value.
    ''' </summary>
    Public Overridable Function GetMyobFieldValue(strTable As String, strSearchField As String, strReturnField As String, strValue As String) As String
        Dim strSql As String
        Dim rscData As ADODB.Recordset

        strSql = "SELECT " & strReturnField & " AS ReturnedField FROM " & strTable & " WHERE " & strSearchField & " = '" & clPrisaVel.AccessText(strValue) & "';"
        rscData = Me.GetRecordset(strSql, "")
        If Not rscData.EOF Then
            GetMyobFieldValue = rscData.Fields("ReturnedField").Value.ToString
        Else
            GetMyobFieldValue = ""
        End If
        rscData.Close()

    End Function

    Public Overridable Sub BeginTrans()
        _Connection.BeginTrans()
    End Sub

    Public Overridable Sub RollBackTrans()
        _Connection.RollbackTrans()
    End Sub

End Class
End Namespace
