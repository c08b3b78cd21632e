' Shared helpers for date conversion and URL slug cleanup.
Imports System.Web.HttpUtility

Module modVirtuemart

    Public JOOMLA_TABLE_HEADER As String = ""


    Public Function ConvertToGMT(dSourceDate As Date, Optional sSrcTimezone As String = "GMT")

        Try
            ' ToUniversalTime treats Local and Unspecified dates as local time and leaves Utc
            ' dates unchanged.
            Return dSourceDate.ToUniversalTime()

        Catch ex As Exception
            Return dSourceDate
        End Try
    End Function

    Public Function CleanURL(sDirtyURL As String) As String
        Try
            Dim dictCleans As New Dictionary(Of String, String) From {
                    {" ", "-"}, {"&", "and"}, {",", "_"}, {"/", "-"}, {"\", "-"}, {"(", ""}, {")", ""}, {"=", "-"}, {"+", "-"},
                    {"%", ""}, {"!", ""}, {"$", ""}, {"?", ""}, {":", ""}, {";", ""}, {"@", ""}, {"#", ""}
                }
            ' No replacement value contains a key, so the order of replacement cannot change the
            ' result: "Tools & Parts (New)" becomes "tools-and-parts-new".
            For Each uCleanup In dictCleans
                sDirtyURL = sDirtyURL.Replace(uCleanup.Key, uCleanup.Value)
            Next

            Return sDirtyURL.ToLower

        Catch ex As Exception
            Return sDirtyURL.ToLower
        End Try
    End Function

End Module
