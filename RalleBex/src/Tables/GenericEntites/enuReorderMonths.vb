''' <summary>
''' The safety timeframes for reordering, as the sale options store them (a DateInterval).
''' </summary>
Public Enum enuReorderMonths
    enuOneMonth = DateInterval.Month
    enuOneWeek = DateInterval.WeekOfYear
    enuOneDay = DateInterval.Day
End Enum
