' Binds this class to the MYOB.Accounts table, keyed by AccountNumber, with MYOB.Import_Accounts
' as its output table. getAccounts turns each matching row into a new Account through Bind, and
' returns Nothing rather than a partial list if any step throws.
Imports RalleBex.Common.DatabaseFunctions
Imports ADODB

Namespace Tables.CYMELIA_19
Public Class Account
    Inherits RalleBex.Tables.CYMELIA.Account

    Sub New()
        MyBase.New("MYOB.Accounts", "AccountNumber", "MYOB.Import_Accounts")
    End Sub

    Public Overrides Function getAccounts(Optional sCriteria As String = "", Optional sOrdering As String = "") As List(Of CYMELIA.Account)
        Try
            Dim rsAccount As Recordset = GetRecords(sCriteria, sOrdering, True)
            Dim lstAccounts As New List(Of CYMELIA.Account)

            Do Until rsAccount.EOF
                Dim _account = New Account
                _account.Bind(rsAccount)
                lstAccounts.Add(_account)
                rsAccount.MoveNext()

            Loop
            Return lstAccounts

        Catch ex As Exception
            Return Nothing
        End Try

    End Function
End Class
End Namespace
