Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Entities
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Sale
Imports System.Net
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Extensions
Imports MYOB.AccountRight.SDK.Queries
Imports MYOB.AccountRight.SDK.Exceptions

Namespace Tables
Public Class clsXero
    Inherits clsDatabase

#Region "DO NOT EDIT"
    Public Sub New()

    End Sub

    Public Function LoadRemoteConfig() As Boolean
        Try
            Return True
        Catch ex As Exception
            Throw New Exception("Unhandled error loading remote config", ex)
        End Try
    End Function

    Public Overrides Function NewConnect(ConnectionParams As GEParams) As Boolean
        Return ConnectByToken(ConnectionParams)
    End Function
    Public Overrides Function Reconnect() As Boolean
        Return ConnectByToken(New GEXeroParams)
    End Function

#End Region

    'actual connection

    Public Function ConnectByToken(ConnectionParams As GEXeroParams) As Boolean
        Dim tries As Integer = 0
doConnect:
        Try
            _XeroConnection = New clsUSXeroService With {.XeroConnectionOptions = New RegOptions.clsApplicationOptions.AccountingOptions.AccountingOptionsXero(PROFILE, REGKEY_OPTIONS)}
            _XeroConnection.XeroConnectionOptions.XeroConnection.client_id = ConnectionParams.client_id
            _XeroConnection.XeroConnectionOptions.XeroConnection.client_secret = ConnectionParams.client_secret
            Return _XeroConnection.Connect()

        Catch ex As Exception
            If tries < 3 And ex.Message.IndexOf("password") < 1 Then
                tries += 1
                GoTo doConnect
            End If
            Throw New Exception("Unhandled error on connect", ex)
        End Try
    End Function


    Public Overrides Function GetFieldValue(sTable As String, sSearchField As String, sReturnField As String, sSearchValue As String) As String
        Return ""
    End Function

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
#Region "Callbacks"
    Private Sub OnComplete(statusCode As HttpStatusCode, companyFiles As CompanyFile())
    End Sub

    Private Sub OnError(uri As Uri, ex As Exception)
        MessageBox.Show(ex.Message)
    End Sub

#End Region

End Class
End Namespace
