Imports System.Net
Imports SuiteTalk
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Services
Imports PrisaVel
Imports RalleBex.Common

Namespace Tables

    ''' <summary>
    ''' Connects to NetSuite with a token passport. _NetsuiteConnection must be assigned before
    ''' connecting, since neither connect path creates it.
    ''' </summary>
    Public Class clsNetSuite

        Inherits clsDatabase

        Sub New()
            ' Empty constructor, parameters need to be supplied after creating the object
        End Sub

        ''' <summary>
        ''' Sets the same AccountRight API configuration used by clsMYOBBrivodex. No request is made.
        ''' </summary>
        Public Overloads Function LoadRemoteConfig() As Boolean

            Try
                _configuration = New ApiConfiguration("YOUR_MYOB_API_KEY", _
                                                "YOUR_MYOB_API_SECRET", _
                                                "http://desktop", _
                                                If(ModTransfer.AppSetting("MYOBApiUrl"), "https://api.myob.com/accountright"), _
                                                True, _
                                                Nothing)
                Return True
            Catch Ex As Exception
                Throw New Exception("Unhandled error loading remote config", Ex)
            End Try
        End Function

        ''' <summary>
        ''' ConnectionParams is not read. Options come from
        ''' _NetsuiteConnection.NetsuiteConnectionOptions.
        ''' </summary>
        Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean
            Return ConnectByToken()
        End Function

        Public Overrides Function Reconnect() As Boolean
            Return ConnectByToken()
        End Function

        ''' <summary>
        ''' Makes up to three attempts. An exception is retried while cnt &lt; 3, unless "password"
        ''' appears in its message past the first character. The third failure, or a password error,
        ''' is rethrown wrapped. Returns False when no connection object exists or no passport was
        ''' produced.
        ''' </summary>
        Public Function ConnectByToken() As Boolean
            Dim cnt As Integer = 0
            While (True)
                Try
                    cnt = cnt + 1
                    If IsNothing(_NetsuiteConnection) Then Return False
                    _NetsuiteConnection.tokenPassport = CreateNSTokenPassport(_NetsuiteConnection.NetsuiteConnectionOptions)
                    Return Not IsNothing(_NetsuiteConnection.tokenPassport)

                Catch ex As Exception
                    If cnt < 3 And ex.Message.IndexOf("password") < 1 Then
                        Continue While
                    Else
                        Throw New Exception("Unhandled error on connect", ex)
                    End If
                End Try
                Exit While
            End While
        End Function

        Public Overrides Function GetFieldValue(sTable As String, sSearchField As String, sReturnField As String, sSearchValue As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' A failed logout is only written to the console, so the local references are still
        ''' cleared and the result is True.
        ''' </summary>
        Public Overrides Function Disconnect() As Boolean
            Try
                _NetsuiteConnection.logout()
            Catch ex As Exception
                Console.WriteLine("Can't logout, " & ex.Message)
            End Try
            _configuration = Nothing
            _company_file = Nothing
            _cfService = Nothing
            _credentials = Nothing
            Return True
        End Function

        ''' <summary>Delegate for success. This allow you to display exception etc.</summary>
        Delegate Sub SetDataSourceCallback(ByVal companyFiles As CompanyFile())

        ''' <summary>Success method. Use when request success occur to pass the company file list into your display system.</summary>
        Private Sub OnComplete(ByVal statusCode As HttpStatusCode, ByVal companyFiles As CompanyFile())
        End Sub

        ''' <summary>Error method. Use when request error occur even occur to display error.</summary>
        Private Sub OnError(ByVal uri As Uri, ByVal ex As Exception)
            MessageBox.Show(ex.Message)
        End Sub
    End Class

End Namespace
