' Helpers for the cart integrations: optional GMT-to-local time conversion, flattening an object
' into a dictionary of strings, and building a URL query string. Each function catches its own
' errors and returns a fallback instead of raising.
Imports System.Web
Imports System.Collections.Specialized
Imports Newtonsoft.Json.Linq

Module modShoppingCart
    ''' <summary>
    ''' Converts from "GMT Standard Time" to the machine's zone only when oParams.AdjustTimezone is
    ''' set and true. Otherwise, or on any conversion error, the date comes back unchanged.
    ''' </summary>
    Public Function ConvertToLocalTime(dSourceDate As Date, oParams As RalleBex.GESaleParams, Optional sSrcTimezone As String = "GMT")
        Try
            Dim AdjustTime As Boolean = False
            If Not IsNothing(oParams.AdjustTimezone) Then AdjustTime = oParams.AdjustTimezone
            If AdjustTime Then
                Return TimeZoneInfo.ConvertTimeBySystemTimeZoneId(dSourceDate, "GMT Standard Time", TimeZoneInfo.Local.Id)
            Else
                Return dSourceDate
            End If

        Catch ex As Exception
            Return dSourceDate
        End Try

    End Function
    ''' <summary>
    ''' Round-trips the object through JObject. Nested objects recurse into child dictionaries,
    ''' other non-null values become strings, and null values are dropped. Any failure gives an
    ''' empty dictionary.
    ''' </summary>
    Public Function ConvertObjectToDictionary(clRecord) As Dictionary(Of String, Object)
        Try
            Dim oArray = DirectCast(Newtonsoft.Json.Linq.JObject.FromObject(clRecord).ToObject(GetType(Dictionary(Of String, Object))), Dictionary(Of String, Object))

            Dim oOutArray As New Dictionary(Of String, Object)
            For Each row In oArray
                If Not IsNothing(row.Value) Then
                    If row.Value.GetType().Name = (New JObject).GetType.Name Then
                        oOutArray.Add(row.Key, ConvertObjectToDictionary(row.Value))
                    Else
                        oOutArray.Add(row.Key, row.Value.ToString)

                    End If

                End If
            Next

            Return oOutArray
        Catch ex As Exception

            Return New Dictionary(Of String, Object)

        End Try
    End Function
    ''' <summary>
    ''' Copies the pairs into the collection returned by ParseQueryString, whose ToString
    ''' URL-encodes them as "k=v&amp;k2=v2" in the input's key order. Returns "" on failure.
    ''' </summary>
    Public Function http_build_query(oparams As NameValueCollection) As String
        Try
            Dim sortedparams = HttpUtility.ParseQueryString(String.Empty)
            For Each k As String In oparams.Keys
                sortedparams(k) = oparams(k)
            Next
            Return sortedparams.ToString

        Catch ex As Exception

            Return ""
        End Try
    End Function
End Module
