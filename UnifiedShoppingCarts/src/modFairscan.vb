''' <summary>
''' getDBValue maps a DBNull value to an empty string and returns other non-null values unchanged.
''' </summary>
Module modFairscan
    Public FAIRSCAN_TABLE_HEADER As String = ""


    Public Function getDBValue(ByVal oValue) As Object
        Select Case oValue.GetType.Name.ToUpper
            Case "DBNULL"
                Return ""
            Case Else
                Return oValue
        End Select
    End Function

End Module
