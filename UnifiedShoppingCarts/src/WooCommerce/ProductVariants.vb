' Holds one product variation's ID, SKU, version and quantity and converts them to and from
' "NAME=value" entries, either joined by semicolons in one string or kept as a list. LoadValues
' splits its string and passes the pieces to LoadListValues, so both accept the same keys.
' ToString and toList write the same keys that the loaders read.
Namespace WooCommerce
    Public Class ProductVariants
        Public variation_id As Int32
        Public sku As String
        Public version As String
        Public qty As Int32

        ' Load values from a semicolon-delimited list of name/value pairs (name=value)
        Public Function LoadValues(ByVal sValues As String) As Boolean
            Try
                Return LoadListValues(sValues.Split(";").ToList())
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' Load values from a list of name/value pairs (name=value), useful for loading from saved profile lists
        Public Function LoadListValues(ByVal sValuesList As List(Of String)) As Boolean
            Try
                Dim values As String() = Nothing

                For Each row As String In sValuesList
                    ' Split cuts at every "=", so "SKU=a=b" sets sku to "a".
                    values = row.Split("=")
                    If values.Count > 1 Then



                        ' Keys match regardless of case, and unknown keys are ignored. A
                        ' non-numeric ID or QTY makes CType throw, so the method returns False
                        ' while fields set by earlier entries keep their new values.
                        Select Case values(0).ToUpper
                            Case "ID"
                                variation_id = CType(values(1), Int32)
                            Case "SKU"
                                sku = values(1)
                            Case "QTY"
                                qty = CType(values(1), Int32)
                            Case "VERSION"
                                version = values(1)

                        End Select
                    Else
                        ' An entry without "=" becomes the version as a whole, so "v2" sets
                        ' version to "v2" and an empty entry sets it to "".
                        version = values(0)
                    End If

                Next

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Overrides Function ToString() As String

            Try
                Return "VERSION=" + version + ";SKU=" + sku + ";QTY=" + qty.ToString + ";ID=" + variation_id.ToString + ";"
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Public Function toList() As List(Of String)
            Try
                Return New List(Of String)() From {"VERSION=" + version, "SKU=" + sku, "QTY=" + qty.ToString, "ID=" + variation_id.ToString}

            Catch ex As Exception
                Return New List(Of String)()
            End Try
        End Function

    End Class
End Namespace
