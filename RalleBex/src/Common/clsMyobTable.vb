Imports Newtonsoft.Json

Namespace Common
Public Class clsMyobTable

    Public Function getAccountsTable(Optional ByVal MYOBVersion As MYOB_Version = MYOB_Version.AccountRight) As RalleBex.Tables.CYMELIA.Account

        Dim outTable As RalleBex.Tables.CYMELIA.Account

        ' Only Brivodex gets its own layout; every other version, including the default, gets the
        ' version 19 layout.
        Select Case MYOBVersion
            Case MYOB_Version.Brivodex

                outTable = New RalleBex.Tables.CYMELIA_Brivodex.Account
            Case Else

                outTable = New RalleBex.Tables.CYMELIA_19.Account
        End Select

        Return outTable

    End Function

    Public Function getItemTable(Optional ByVal MYOBVersion As MYOB_Version = MYOB_Version.AccountRight) As RalleBex.Tables.CYMELIA.Item

        Dim outTable As RalleBex.Tables.CYMELIA.Item

        Select Case MYOBVersion
            Case MYOB_Version.Brivodex
                ' Brivodex has no item layout here, so callers must handle a Nothing result.
                outTable = Nothing
            Case Else

                outTable = New RalleBex.Tables.CYMELIA_19.Item
        End Select

        Return outTable

    End Function


End Class
End Namespace
