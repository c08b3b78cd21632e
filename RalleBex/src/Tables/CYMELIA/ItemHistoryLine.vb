' Holds one stock item's figures: its identity, reorder quantity, stock levels, current sales and
' twelve sales periods, plus summary values. Every count starts at zero until the code that fills
' it assigns a value.
Namespace Tables.CYMELIA
Public Class ItemHistoryLine
    Public Item_ID As Integer
    Public Item_SKU As String
    Public Item_Name As String
    Public DefaultReorderQuantity As Integer = 0
    Public OnHand As Integer = 0
    Public OnOrder As Integer = 0
    Public Committed As Integer = 0
    Public Available As Integer = 0
    Public MinLevel As Integer = 0
    Public SalesCurrent As Integer = 0
    Public SalesPeriod1 As Integer = 0
    Public SalesPeriod2 As Integer = 0
    Public SalesPeriod3 As Integer = 0
    Public SalesPeriod4 As Integer = 0
    Public SalesPeriod5 As Integer = 0
    Public SalesPeriod6 As Integer = 0
    Public SalesPeriod7 As Integer = 0
    Public SalesPeriod8 As Integer = 0
    Public SalesPeriod9 As Integer = 0
    Public SalesPeriod10 As Integer = 0
    Public SalesPeriod11 As Integer = 0
    Public SalesPeriod12 As Integer = 0

    ''' <summary>
    ''' These summary values are whole numbers, like the period sales above.
    ''' </summary>
    Public Min As Integer = 0
    Public Max As Integer = 0
    Public Avg As Integer = 0
    Public Est As Integer = 0

End Class
End Namespace
