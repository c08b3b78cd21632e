' Defines the common base for Splynx table classes and the filter builder they use for list
' queries. Each subclass works through the public connection field, which must be set before its
' methods run. A subclass turns a QueryCriteria into a query string that it appends to its request
' path.
Imports System.Web

Namespace Splynx

    Public MustInherit Class SPLynxObject

        Public _SPLynxConnection As Connection

        Public MustOverride Function Store() As Boolean

        Public MustOverride Function GetRecords(Optional oCriteria As QueryCriteria = Nothing) As Object()

        Public MustOverride Function RemoveRecords() As Boolean

        Public Class QueryCriteria

            Public Params As QueryParamaters

            Public Sub New()
                Params = New QueryParamaters()
            End Sub

            ''' <summary>
            ''' Builds a query string from the main and additional attribute filters. For field
            ''' status, operand = and value active it yields
            ''' ?main_attributes%5bstatus%5d%5b0%5d=%3d&amp;main_attributes%5bstatus%5d%5b1%5d=active.
            ''' Returns an empty string when no filters exist, and Nothing if building one throws,
            ''' for example when a filter has no values.
            ''' </summary>
            Public Function getQuery() As String
                Try
                    Dim oParams As New List(Of String)

                    If Not IsNothing(Params.main_attributes) Then
                        For Each clCriteria In Params.main_attributes
                            ' getProperty returns encoded pairs without the prefix; joining them
                            ' on &main_attributes gives every pair the prefix, not only the first.
                            oParams.Add("main_attributes" & String.Join("&main_attributes", getProperty(clCriteria)))
                        Next
                    End If

                    If Not IsNothing(Params.additional_attributes) Then
                        For Each clCriteria In Params.additional_attributes
                            oParams.Add("additional_attributes" & String.Join("&additional_attributes", getProperty(clCriteria)))
                        Next
                    End If

                    If oParams.Count > 0 Then
                        Return "?" & String.Join("&", oParams)
                    Else
                        Return ""
                    End If

                Catch ex As Exception

                    Return Nothing
                End Try
            End Function

            ''' <summary>
            ''' Encodes one filter as its operand at index 0 and its values at index 1. IN gives
            ''' each value its own sub-index, while any other operand uses only the first value.
            ''' </summary>
            Protected Function getProperty(clCriteria As QueryParamaters.QueryValues) As List(Of String)
                Dim oParams As New List(Of String)
                Dim nCount As Integer = 0

                oParams.Add(HttpUtility.UrlEncode("[" & clCriteria.field & "][0]") & "=" & HttpUtility.UrlEncode(clCriteria.operand))

                Select Case clCriteria.operand.ToUpper()
                    Case "IN"
                        For Each value As String In clCriteria.values
                            oParams.Add(HttpUtility.UrlEncode("[" & clCriteria.field & "][1][" & nCount & "]") & "=" & HttpUtility.UrlEncode(value))
                            nCount += 1
                        Next
                    Case Else
                        oParams.Add(HttpUtility.UrlEncode("[" & clCriteria.field & "][1]") & "=" & HttpUtility.UrlEncode(clCriteria.values(0)))

                End Select

                Return oParams
            End Function

            Public Class QueryParamaters
                Public main_attributes As List(Of QueryValues)
                Public additional_attributes As List(Of QueryValues)
                Public order As Dictionary(Of String, String)
                Public limit As Integer?
                Public offset As Integer?

                Public Class QueryValues
                    Public field As String
                    Public operand As String
                    Public values As List(Of String)
                End Class
            End Class
        End Class

        Protected Sub New()

        End Sub
    End Class
End Namespace
