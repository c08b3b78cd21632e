Namespace Tables.CYMELIA_19
''' <summary>
''' Holds one item's stock and sales figures as public fields with no behaviour; nothing here
''' computes or checks them, so Available and the Min, Max, Avg and Est values are only as
''' consistent as whatever code fills them.
''' </summary>
Public Class ItemHistoryLine
    Public Item_ID As Int32
    Public Item_SKU As String
    Public Item_Name As String
    Public DefaultReorderQuantity As Int32 = 0
    Public OnHand As Int32 = 0
    Public OnOrder As Int32 = 0
    Public Committed As Int32 = 0
    Public Available As Int32 = 0
    Public MinLevel As Int32 = 0
    ''' <summary>
    ''' The current sales count and the twelve numbered period fields all start at zero, so an item
    ''' with no recorded sales reads as zero rather than missing.
    ''' </summary>
    Public SalesCurrent As Int32 = 0
    Public SalesPeriod1 As Int32 = 0
    Public SalesPeriod2 As Int32 = 0
    Public SalesPeriod3 As Int32 = 0
    Public SalesPeriod4 As Int32 = 0
    Public SalesPeriod5 As Int32 = 0
    Public SalesPeriod6 As Int32 = 0
    Public SalesPeriod7 As Int32 = 0
    Public SalesPeriod8 As Int32 = 0
    Public SalesPeriod9 As Int32 = 0
    Public SalesPeriod10 As Int32 = 0
    Public SalesPeriod11 As Int32 = 0
    Public SalesPeriod12 As Int32 = 0
    Public Min As Int32 = 0
    Public Max As Int32 = 0
    Public Avg As Int32 = 0
    Public Est As Int32 = 0


End Class
End Namespace
