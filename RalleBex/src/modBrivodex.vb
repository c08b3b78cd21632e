' Connects callback-based MYOB AccountRight SDK calls to waiting code through module-wide state.
' The completion callbacks set bMYOBBrivodexFunctionStatus True, and the error callback logs the
' exception and sets it False; each of them clears bMYOBBrivodexStillRunning.
' ProcessMYOBBrivodexOutput polls that flag while pumping window messages. It then copies any
' logged errors into the caller's array with the caller's names attached and returns the status.
' Because the flags, the log and the fetched record are shared globals, only one such call can be
' in flight at a time.
Imports RalleBex.ModTransfer

Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports MYOB.AccountRight.SDK.Messaging
Imports MYOB.AccountRight.SDK.Services.Attachment
Imports System.IO
Imports System.Net
Imports System.Text

Public Class XeroSample
End Class

Module modBrivodex

    ''' <summary>
    ''' Filled by OnTaxCodeComplete with the Items of the last tax code page it received.
    ''' </summary>
    Public _TaxCodes() As TaxCode
    ''' <summary>
    ''' ProcessMYOBBrivodexOutput waits only while this is True, and the callbacks here only ever set
    ''' it False.
    ''' </summary>
    Public bMYOBBrivodexStillRunning As Boolean = False
    Public bMYOBBrivodexFunctionStatus As Boolean = True
    Public MYOBBrivodexLogErrors As New clsErrorLogging
    Public oMYOBBrivodexObject As Object = Nothing

    Public Sub MYOBBrivodexOnError(uri As Uri, ex As Exception)
        Try
            ' Clears the log first so it holds only this error when ProcessMYOBBrivodexOutput
            ' collects it. Cases match the exact runtime type, so subclasses fall to Case Else; a
            ' WebException's text includes the HTTP response body, and an
            ' ApiCommunicationException is formatted from its inner exception.
            MYOBBrivodexLogErrors.ResetLog()
            Select Case ex.GetType
                Case GetType(WebException)
                    MYOBBrivodexLogErrors.AddGenericError(ex, "MYOB Brivodex Error", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, FormatMessage(ex), "")
                    Exit Select
                Case GetType(ApiCommunicationException)

                    MYOBBrivodexLogErrors.AddGenericError(ex, "MYOB Brivodex Error", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, FormatMessage(ex.InnerException), "")
                    Exit Select
                Case GetType(ApiOperationException)

                    MYOBBrivodexLogErrors.AddGenericError(ex, "MYOB Brivodex Error", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, ex.Message, "")
                    Exit Select
                Case Else
                    MYOBBrivodexLogErrors.AddGenericError(ex, "MYOB Brivodex Error", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, ex.Message, "")
                    Exit Select
            End Select
        Catch e As Exception
            If Not IsNothing(ex) Then
                MYOBBrivodexLogErrors.AddGenericError(ex, "MYOB Brivodex Error", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, ex.Message, "")
            Else
                MYOBBrivodexLogErrors.AddGenericError(ex, "MYOB Brivodex Error", System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhanded MYOB Brivodex Error", "")
            End If
        End Try
        bMYOBBrivodexFunctionStatus = False
        bMYOBBrivodexStillRunning = False
    End Sub

    Public Function MYOBHuxleyonSaveComplete() As Boolean
        bMYOBBrivodexFunctionStatus = True
        bMYOBBrivodexStillRunning = False
        Return bMYOBBrivodexFunctionStatus
    End Function

    ''' <summary>
    ''' Keeps the record in oMYOBBrivodexObject so the caller can read it once the wait ends.
    ''' </summary>
    Public Function MYOBHuxleyonGetComplete(oCode As HttpStatusCode, oRecord As Object)
        bMYOBBrivodexFunctionStatus = True
        bMYOBBrivodexStillRunning = False
        oMYOBBrivodexObject = oRecord
        Return oRecord
    End Function

    Private Function FormatMessage(webEx As WebException) As String
        Dim sb As StringBuilder = New StringBuilder()
        sb.AppendLine(webEx.Message)
        sb.AppendLine()
        Dim res As WebResponse = webEx.Response

        Dim responseStream As Stream = res.GetResponseStream()
        Dim encode As Encoding = Encoding.GetEncoding("utf-8")
        Dim responseReader As StreamReader = New StreamReader(responseStream, encode)
        Dim READ_BUFFER_SIZE As Integer = 256
        Dim buffer(READ_BUFFER_SIZE) As [Char]

        ' Reads the response body as UTF-8 in chunks of up to 256 characters until Read returns 0,
        ' appending each after the message and a blank line.
        Dim count As Integer = responseReader.Read(buffer, 0, READ_BUFFER_SIZE)

        While count > 0
            Dim tempString As String = New [String](buffer, 0, count)
            sb.Append(tempString)
            count = responseReader.Read(buffer, 0, READ_BUFFER_SIZE)
        End While
        sb.Append("")
        responseReader.Close()
        res.Close()
        Return sb.ToString.Trim
    End Function

    Public Sub wait(ByVal seconds As Single)
        ' Sleeps 10 ms per step and pumps window messages between steps: wait(2) runs steps 0 to
        ' 200, about two seconds.
        For i As Integer = 0 To seconds * 100
            Threading.Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub

    Public Function ProcessMYOBBrivodexOutput(sModuleName As String, sFunctionName As String, sIDNumber As String, ByRef elogEntries As ErrorLogEntry()) As Boolean
        ' Clears any record left over from an earlier call.
        oMYOBBrivodexObject = Nothing
        Application.DoEvents()
        ' Polls once a second with DoEvents so queued window messages keep running; if the flag is
        ' already False, the loop is skipped.
        Do While bMYOBBrivodexStillRunning
            System.Threading.Thread.Sleep(1000)
            Application.DoEvents()
        Loop
        ' Tags each logged entry with the caller's module, function and record ID before appending
        ' it, then resets the log so the next call starts empty.
        If Not bMYOBBrivodexStillRunning And Not IsNothing(MYOBBrivodexLogErrors.LogEntries) Then
            For Each entry In MYOBBrivodexLogErrors.LogEntries
                entry.ModuleName = sModuleName
                entry.FunctionName = sFunctionName
                entry.IDNumber = sIDNumber
                RalleBex.ModTransfer.clCommon.AddToArray(elogEntries, entry)
            Next
        End If
        MYOBBrivodexLogErrors.ResetLog()
        Return bMYOBBrivodexFunctionStatus
    End Function


#Region "Sample Sync Functions"

    Public Function OnTaxCodeComplete(statusCode As HttpStatusCode, taxCodes As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of TaxCode)) As Boolean
        Try
            ' A Nothing argument makes .Items throw, giving False. This callback touches neither
            ' flag, so it does not end a wait in ProcessMYOBBrivodexOutput.
            _TaxCodes = taxCodes.Items
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function

#End Region


End Module

Public Class MYOB_API_Functions
    Public Enum PurchaseOrderStatus
        Open = 0
        ConvertedToBill = 1
    End Enum
End Class
