' Signed offsets from the current financial year: -1, 0, +1.
Namespace Tables.CYMELIA
    Public Enum FinancialYearOffset
        LastYear = -1
        CurrentYear = 0
        NextYear = 1
    End Enum
End Namespace
