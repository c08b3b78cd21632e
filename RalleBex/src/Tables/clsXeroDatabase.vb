' Adapts a Xero private-application session to the clsDatabase interface, so callers can connect
' to Xero the way they would to another database. Connect builds the session and then the
' Repository in the shared XeroRepository field, which the customer check reads from. NewConnect
' and Reconnect both just call Connect, so Connect must succeed before the repository is used.
' GetRecordset yields Nothing and GetFieldValue throws.
Imports XeroApi.Model
Imports XeroApi
Imports XeroApi.OAuth
Imports DevDefined.OAuth
Imports DevDefined.OAuth.Consumer
Imports DevDefined.OAuth.Framework
Imports DevDefined.OAuth.Storage
Imports DevDefined.OAuth.Storage.Basic
Imports System.Security.Cryptography.X509Certificates
Imports DevDefined.OAuth.Utility
Imports System.Linq.Expressions


Namespace Tables

Public Class clsXeroDatabase
    Inherits clsDatabase

    ''' <summary>
    ''' Set only by Connect; it holds the signed session that the repository is built on.
    ''' </summary>
    Private XeroConnection As XeroApiPrivateSession
    Public XeroRepository As Repository

    Public Overrides Function Connect() As Boolean

        Try
            'Create connection
            XeroConnection = New XeroApiPrivateSession("Valralia", "<CONSUMER_KEY>", New X509Certificate2("J:\MYOB_Files\valralia_privatekey.pfx", ""))

            'Create Repository instance
            XeroRepository = New Repository(XeroConnection)

            Console.WriteLine("You're connected to " + XeroRepository.Organisation.Name)
            Console.ReadLine() '<-- await button push when running in TUI

            Return True
        Catch e As Exception
            ' The failure is classified only by searching the message text for this token; any
            ' other error gets the generic dialog with the raw message appended.
            If InStr(e.Message, "UsernameOrPasswordInvalid") > 0 Then
                MsgBox("Xero connection failed.  Invalid Username Or Password." + vbNewLine, MsgBoxStyle.Critical)
            Else
                MsgBox("Xero connection failed." + vbNewLine + vbNewLine + _
                       "Please check the your connection settings and try again." + vbNewLine + e.Message, MsgBoxStyle.Critical)
            End If
            ' Failure reaches the caller as False after the dialog closes and is never rethrown.
            Return False
        End Try

    End Function

    Public Overrides Function GetRecordset(ByVal strSQL As String, Optional ByVal sParams As String = "") As ADODB.Recordset

        Return Nothing

    End Function

    Public Sub TestFindingCustumersThatAreContacts()

        Dim contacts = XeroRepository.Contacts

        ' Keeps contacts whose IsCustomer flag is True and puts them in a list, so Count and Any
        ' run over the same fetched set.
        Dim customers As List(Of Contact) = contacts.Where(Function(c) c.IsCustomer = True).ToList()
        Console.WriteLine(String.Format("There are {0} contacts that are customers.", customers.Count))

        If customers.Any(Function(c) Not c.IsCustomer) Then
            Console.WriteLine("Filtering contacts on the IsCustomer flag didn't work!")
        End If

    End Sub

    Public Overrides Function Disconnect() As Boolean
        ' Nothing is released here, so the session and repository fields stay set.
        Return True
    End Function

    Public Overrides Function NewConnect(ByVal ConnectionParams As GEParams) As Boolean
        ' ConnectionParams is ignored, and settings come only from Connect.
        Return Connect()
    End Function

    Public Overrides Function Reconnect() As Boolean
        Return Connect()
    End Function

    Public Overrides Function GetFieldValue(ByVal sTable As String, ByVal sSearchField As String, ByVal sReturnField As String, ByVal sSearchValue As String) As String
        Throw New NotImplementedException
    End Function

    Public Sub New()

    End Sub

End Class

End Namespace
