' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Items, their price matrices and stock locations.
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger

Namespace Contracts.Version2.Inventory

    Public Class Item
        Public Property UID As Guid
        Public Property Number As String
        Public Property Name As String
        Public Property Description As String
        Public Property UseDescription As Boolean
        Public Property IsActive As Boolean
        Public Property IsBought As Boolean
        Public Property IsSold As Boolean
        Public Property IsInventoried As Boolean
        Public Property BaseSellingPrice As Decimal?
        Public Property QuantityOnHand As Decimal
        Public Property QuantityCommitted As Decimal
        Public Property QuantityOnOrder As Decimal
        Public Property QuantityAvailable As Decimal
        Public Property AssetAccount As AccountLink
        Public Property IncomeAccount As AccountLink
        Public Property ExpenseAccount As AccountLink
        Public Property BuyingDetails As ItemBuyingDetails
        Public Property SellingDetails As ItemSellingDetails
        Public Property LocationDetails As IEnumerable(Of ItemLocationDetail)
        Public Property PhotoURI As Uri
        Public Property CustomList1 As Identifier
        Public Property CustomList2 As Identifier
        Public Property CustomList3 As Identifier
        Public Property CustomField1 As Identifier
        Public Property CustomField2 As Identifier
        Public Property CustomField3 As Identifier
        Public Property Created As DateTime?
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
    End Class

    Public Class ItemBuyingDetails
        ''' <summary>
        ''' The SDK's item buying details also hold the buying unit of measure and the items per
        ''' buying unit. This stub has no property for either.
        ''' </summary>
        Public Property LastPurchasePrice As Decimal?
        Public Property StandardCost As Decimal?
        Public Property TaxCode As TaxCodeLink
    End Class

    Public Class ItemSellingDetails
        Public Property BaseSellingPrice As Decimal?
        Public Property IsTaxInclusive As Boolean
        Public Property TaxCode As TaxCodeLink
        Public Property PriceMatrixURI As Uri
    End Class

    ''' <summary>
    ''' Unlike the SDK's item link, there is no URI property here.
    ''' </summary>
    Public Class ItemLink
        Public Property UID As Guid
        Public Property Number As String
        Public Property Name As String
    End Class

    Public Class ItemLocationDetail
        Public Property Location As LocationLink
        Public Property QuantityOnHand As Decimal
    End Class

    Public Class ItemPriceMatrix
        Public Property UID As Guid
        Public Property Item As ItemLink
        Public Property SellingPrices As IEnumerable(Of SellingPrice)
        Public Property RowVersion As String
    End Class

    Public Class SellingPrice
        Public Property QuantityOver As Decimal
        Public Property Levels As Levels
    End Class

    Public Class Levels
        Public Property LevelA As Decimal?
        Public Property LevelB As Decimal?
        Public Property LevelC As Decimal?
        Public Property LevelD As Decimal?
        Public Property LevelE As Decimal?
        Public Property LevelF As Decimal?
    End Class

    Public Class Location
        Public Property UID As Guid
        Public Property Identifier As String
        Public Property Name As String
        Public Property IsActive As Boolean
        Public Property CanSell As Boolean
    End Class

    Public Class LocationLink
        Public Property UID As Guid
        Public Property Identifier As String
        Public Property Name As String
    End Class

End Namespace
