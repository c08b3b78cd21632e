Imports System.Windows.Forms
Imports RalleBex.Tables.GenericEntites
Namespace Tables.CYMELIA
''' <summary>
''' Base for item sources. The backing fields are Protected, so subclasses can fill them directly.
''' Doing that skips the dollar stripping in the SellingPrice and StandardCost setters. Every
''' property is Overridable.
''' </summary>
Public MustInherit Class Item : Inherits MYOB_Table
    ''' <summary>
    ''' All backing fields hold text, including prices, quantities and account values. No numeric
    ''' parsing or range check happens in this class, so a subclass or caller that needs numbers
    ''' must convert them itself. Any field left unassigned stays Nothing.
    ''' </summary>
    Protected _ItemNumber As String
    Protected _ItemName As String
    Protected _Buy As String
    Protected _Sell As String
    Protected _Inventory As String
    Protected _AssetAccount As String
    Protected _IncomeAccount As String
    Protected _ExpenseAccount As String
    Protected _ItemPicture As String
    Protected _Description As String
    Protected _UseDescriptionOnSale As String
    Protected _CustomList1 As String
    Protected _CustomList2 As String
    Protected _CustomList3 As String
    Protected _CustomField1 As String
    Protected _CustomField2 As String
    Protected _CustomField3 As String
    Protected _PrimarySupplier As String
    Protected _SupplierItemNumber As String
    Protected _TaxCodeWhenBought As String
    Protected _BuyUnitMeasure As String
    Protected _NumberItemsBuyUnit As String
    Protected _ReorderQuantity As String
    Protected _MinimumLevel As String
    ''' <summary>
    ''' Together with _StandardCost, this field has a setter that rewrites its input. All other
    ''' fields keep exactly what was assigned, so a value such as "$12.00" stays "$12.00" in any
    ''' other field.
    ''' </summary>
    Protected _SellingPrice As String
    Protected _SellUnitMeasure As String
    Protected _TaxCodeWhenSold As String
    Protected _SellPriceInclusive As String
    Protected _NumberItemsSellUnit As String
    ''' <summary>
    ''' These are five quantity-break thresholds. Each index n lines up with the six price-level
    ''' fields named for break n below.
    ''' </summary>
    Protected _QuantityBreak1 As String
    Protected _QuantityBreak2 As String
    Protected _QuantityBreak3 As String
    Protected _QuantityBreak4 As String
    Protected _QuantityBreak5 As String
    ''' <summary>
    ''' There are thirty price-level fields: the letters A to F for each of the five quantity
    ''' breaks, grouped by break and then by letter. Adding a level or a break means adding a field
    ''' and a property for every new combination.
    ''' </summary>
    Protected _PriceLevelAQtyBreak1 As String
    Protected _PriceLevelBQtyBreak1 As String
    Protected _PriceLevelCQtyBreak1 As String
    Protected _PriceLevelDQtyBreak1 As String
    Protected _PriceLevelEQtyBreak1 As String
    Protected _PriceLevelFQtyBreak1 As String
    Protected _PriceLevelAQtyBreak2 As String
    Protected _PriceLevelBQtyBreak2 As String
    Protected _PriceLevelCQtyBreak2 As String
    Protected _PriceLevelDQtyBreak2 As String
    Protected _PriceLevelEQtyBreak2 As String
    Protected _PriceLevelFQtyBreak2 As String
    Protected _PriceLevelAQtyBreak3 As String
    Protected _PriceLevelBQtyBreak3 As String
    Protected _PriceLevelCQtyBreak3 As String
    Protected _PriceLevelDQtyBreak3 As String
    Protected _PriceLevelEQtyBreak3 As String
    Protected _PriceLevelFQtyBreak3 As String
    Protected _PriceLevelAQtyBreak4 As String
    Protected _PriceLevelBQtyBreak4 As String
    Protected _PriceLevelCQtyBreak4 As String
    Protected _PriceLevelDQtyBreak4 As String
    Protected _PriceLevelEQtyBreak4 As String
    Protected _PriceLevelFQtyBreak4 As String
    Protected _PriceLevelAQtyBreak5 As String
    Protected _PriceLevelBQtyBreak5 As String
    Protected _PriceLevelCQtyBreak5 As String
    Protected _PriceLevelDQtyBreak5 As String
    Protected _PriceLevelEQtyBreak5 As String
    Protected _PriceLevelFQtyBreak5 As String
    Protected _InactiveItem As String
    Protected _StandardCost As String
    Protected _ReadItems As String

    ''' <summary>
    ''' ItemNumber shares its name with the default IndexField passed to the base constructor below.
    ''' The accessor itself stores any text, including Nothing or a duplicate of another item's
    ''' number, without checking.
    ''' </summary>
    Public Overridable Property ItemNumber As String
        Get
            Return _ItemNumber
        End Get
        Set(value As String)
            _ItemNumber = value
        End Set
    End Property
    Public Overridable Property ItemName As String
        Get
            Return _ItemName
        End Get
        Set(value As String)
            _ItemName = value
        End Set
    End Property
    ''' <summary>
    ''' Like most accessors here, Buy stores and returns the value untouched. There is no trimming,
    ''' no case change and no check of allowed values, so empty strings and Nothing are kept as they
    ''' are.
    ''' </summary>
    Public Overridable Property Buy As String
        Get
            Return _Buy
        End Get
        Set(value As String)
            _Buy = value
        End Set
    End Property
    Public Overridable Property Sell As String
        Get
            Return _Sell
        End Get
        Set(value As String)
            _Sell = value
        End Set
    End Property
    Public Overridable Property Inventory As String
        Get
            Return _Inventory
        End Get
        Set(value As String)
            _Inventory = value
        End Set
    End Property
    Public Overridable Property AssetAccount As String
        Get
            Return _AssetAccount
        End Get
        Set(value As String)
            _AssetAccount = value
        End Set
    End Property
    Public Overridable Property IncomeAccount As String
        Get
            Return _IncomeAccount
        End Get
        Set(value As String)
            _IncomeAccount = value
        End Set
    End Property
    Public Overridable Property ExpenseAccount As String
        Get
            Return _ExpenseAccount
        End Get
        Set(value As String)
            _ExpenseAccount = value
        End Set
    End Property
    Public Overridable Property ItemPicture As String
        Get
            Return _ItemPicture
        End Get
        Set(value As String)
            _ItemPicture = value
        End Set
    End Property
    Public Overridable Property Description As String
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property
    Public Overridable Property UseDescriptionOnSale As String
        Get
            Return _UseDescriptionOnSale
        End Get
        Set(value As String)
            _UseDescriptionOnSale = value
        End Set
    End Property
    Public Overridable Property CustomList1 As String
        Get
            Return _CustomList1
        End Get
        Set(value As String)
            _CustomList1 = value
        End Set
    End Property
    Public Overridable Property CustomList2 As String
        Get
            Return _CustomList2
        End Get
        Set(value As String)
            _CustomList2 = value
        End Set
    End Property
    Public Overridable Property CustomList3 As String
        Get
            Return _CustomList3
        End Get
        Set(value As String)
            _CustomList3 = value
        End Set
    End Property
    Public Overridable Property CustomField1 As String
        Get
            Return _CustomField1
        End Get
        Set(value As String)
            _CustomField1 = value
        End Set
    End Property
    Public Overridable Property CustomField2 As String
        Get
            Return _CustomField2
        End Get
        Set(value As String)
            _CustomField2 = value
        End Set
    End Property
    Public Overridable Property CustomField3 As String
        Get
            Return _CustomField3
        End Get
        Set(value As String)
            _CustomField3 = value
        End Set
    End Property
    Public Overridable Property PrimarySupplier As String
        Get
            Return _PrimarySupplier
        End Get
        Set(value As String)
            _PrimarySupplier = value
        End Set
    End Property
    Public Overridable Property SupplierItemNumber As String
        Get
            Return _SupplierItemNumber
        End Get
        Set(value As String)
            _SupplierItemNumber = value
        End Set
    End Property
    ''' <summary>
    ''' TaxCodeWhenBought and TaxCodeWhenSold are separate text fields with no link between them, so
    ''' setting one never changes the other.
    ''' </summary>
    Public Overridable Property TaxCodeWhenBought As String
        Get
            Return _TaxCodeWhenBought
        End Get
        Set(value As String)
            _TaxCodeWhenBought = value
        End Set
    End Property
    Public Overridable Property BuyUnitMeasure As String
        Get
            Return _BuyUnitMeasure
        End Get
        Set(value As String)
            _BuyUnitMeasure = value
        End Set
    End Property
    Public Overridable Property NumberItemsBuyUnit As String
        Get
            Return _NumberItemsBuyUnit
        End Get
        Set(value As String)
            _NumberItemsBuyUnit = value
        End Set
    End Property
    Public Overridable Property ReorderQuantity As String
        Get
            Return _ReorderQuantity
        End Get
        Set(value As String)
            _ReorderQuantity = value
        End Set
    End Property
    Public Overridable Property MinimumLevel As String
        Get
            Return _MinimumLevel
        End Get
        Set(value As String)
            _MinimumLevel = value
        End Set
    End Property
    ''' <summary>
    ''' Both the getter and the setter strip "$". A value written straight into _SellingPrice by a
    ''' subclass therefore still reads without dollar signs, and only the stored field keeps them.
    ''' </summary>
    Public Overridable Property SellingPrice As String
        Get
            ' Replace removes every "$", not only a leading one: "$1,234.50" reads as "1,234.50"
            ' and "$$5" reads as "5". An empty field reads as an empty string.
            Try
                ' An unset price reads as Nothing, whereas an unset StandardCost reads as an empty
                ' string. Callers must allow for both.
                Return _SellingPrice.Replace("$", "")
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(value As String)
            ' Assigning Nothing raises an exception that is swallowed, so the previous price stays
            ' in place. Commas are kept.
            Try
                ' Assigning "$19.95" stores "19.95", and assigning "19.95" stores it unchanged.
                ' Spaces and thousands separators pass through, so "$ 1,000" becomes " 1,000" with
                ' its leading space.
                _SellingPrice = value.Replace("$", "")
            Catch ex As Exception
            End Try

        End Set
    End Property
    Public Overridable Property SellUnitMeasure As String
        Get
            Return _SellUnitMeasure
        End Get
        Set(value As String)
            _SellUnitMeasure = value
        End Set
    End Property
    Public Overridable Property TaxCodeWhenSold As String
        Get
            Return _TaxCodeWhenSold
        End Get
        Set(value As String)
            _TaxCodeWhenSold = value
        End Set
    End Property
    ''' <summary>
    ''' SellPriceInclusive is text here and stays text on MYOBPricingItems, while the price itself
    ''' becomes a Double there.
    ''' </summary>
    Public Overridable Property SellPriceInclusive As String
        Get
            Return _SellPriceInclusive
        End Get
        Set(value As String)
            _SellPriceInclusive = value
        End Set
    End Property
    Public Overridable Property NumberItemsSellUnit As String
        Get
            Return _NumberItemsSellUnit
        End Get
        Set(value As String)
            _NumberItemsSellUnit = value
        End Set
    End Property
    ''' <summary>
    ''' Quantity breaks are kept as text on Item, so converting them to the Double fields of
    ''' MYOBPricingItems has to happen outside these accessors. Text that does not parse as a number
    ''' is not caught here.
    ''' </summary>
    Public Overridable Property QuantityBreak1 As String
        Get
            Return _QuantityBreak1
        End Get
        Set(value As String)
            _QuantityBreak1 = value
        End Set
    End Property
    Public Overridable Property QuantityBreak2 As String
        Get
            Return _QuantityBreak2
        End Get
        Set(value As String)
            _QuantityBreak2 = value
        End Set
    End Property
    Public Overridable Property QuantityBreak3 As String
        Get
            Return _QuantityBreak3
        End Get
        Set(value As String)
            _QuantityBreak3 = value
        End Set
    End Property
    Public Overridable Property QuantityBreak4 As String
        Get
            Return _QuantityBreak4
        End Get
        Set(value As String)
            _QuantityBreak4 = value
        End Set
    End Property
    Public Overridable Property QuantityBreak5 As String
        Get
            Return _QuantityBreak5
        End Get
        Set(value As String)
            _QuantityBreak5 = value
        End Set
    End Property




    ''' <summary>
    ''' Each PriceLevel property stores its value as given. Unlike SellingPrice, none of them strips
    ''' "$", so "$5.00" assigned here reads back as "$5.00". Any comparison with SellingPrice must
    ''' allow for that difference.
    ''' </summary>
    Public Overridable Property PriceLevelAQtyBreak1 As String
        Get
            Return _PriceLevelAQtyBreak1
        End Get
        Set(value As String)
            _PriceLevelAQtyBreak1 = value
        End Set
    End Property
    Public Overridable Property PriceLevelBQtyBreak1 As String
        Get
            Return _PriceLevelBQtyBreak1
        End Get
        Set(value As String)
            _PriceLevelBQtyBreak1 = value
        End Set
    End Property
    Public Overridable Property PriceLevelCQtyBreak1 As String
        Get
            Return _PriceLevelCQtyBreak1
        End Get
        Set(value As String)
            _PriceLevelCQtyBreak1 = value
        End Set
    End Property
    Public Overridable Property PriceLevelDQtyBreak1 As String
        Get
            Return _PriceLevelDQtyBreak1
        End Get
        Set(value As String)
            _PriceLevelDQtyBreak1 = value
        End Set
    End Property
    Public Overridable Property PriceLevelEQtyBreak1 As String
        Get
            Return _PriceLevelEQtyBreak1
        End Get
        Set(value As String)
            _PriceLevelEQtyBreak1 = value
        End Set
    End Property
    Public Overridable Property PriceLevelFQtyBreak1 As String
        Get
            Return _PriceLevelFQtyBreak1
        End Get
        Set(value As String)
            _PriceLevelFQtyBreak1 = value
        End Set
    End Property
    Public Overridable Property PriceLevelAQtyBreak2 As String
        Get
            Return _PriceLevelAQtyBreak2
        End Get
        Set(value As String)
            _PriceLevelAQtyBreak2 = value
        End Set
    End Property
    Public Overridable Property PriceLevelBQtyBreak2 As String
        Get
            Return _PriceLevelBQtyBreak2
        End Get
        Set(value As String)
            _PriceLevelBQtyBreak2 = value
        End Set
    End Property
    Public Overridable Property PriceLevelCQtyBreak2 As String
        Get
            Return _PriceLevelCQtyBreak2
        End Get
        Set(value As String)
            _PriceLevelCQtyBreak2 = value
        End Set
    End Property
    Public Overridable Property PriceLevelDQtyBreak2 As String
        Get
            Return _PriceLevelDQtyBreak2
        End Get
        Set(value As String)
            _PriceLevelDQtyBreak2 = value
        End Set
    End Property
    Public Overridable Property PriceLevelEQtyBreak2 As String
        Get
            Return _PriceLevelEQtyBreak2
        End Get
        Set(value As String)
            _PriceLevelEQtyBreak2 = value
        End Set
    End Property
    Public Overridable Property PriceLevelFQtyBreak2 As String
        Get
            Return _PriceLevelFQtyBreak2
        End Get
        Set(value As String)
            _PriceLevelFQtyBreak2 = value
        End Set
    End Property
    Public Overridable Property PriceLevelAQtyBreak3 As String
        Get
            Return _PriceLevelAQtyBreak3
        End Get
        Set(value As String)
            _PriceLevelAQtyBreak3 = value
        End Set
    End Property
    Public Overridable Property PriceLevelBQtyBreak3 As String
        Get
            Return _PriceLevelBQtyBreak3
        End Get
        Set(value As String)
            _PriceLevelBQtyBreak3 = value
        End Set
    End Property
    Public Overridable Property PriceLevelCQtyBreak3 As String
        Get
            Return _PriceLevelCQtyBreak3
        End Get
        Set(value As String)
            _PriceLevelCQtyBreak3 = value
        End Set
    End Property
    Public Overridable Property PriceLevelDQtyBreak3 As String
        Get
            Return _PriceLevelDQtyBreak3
        End Get
        Set(value As String)
            _PriceLevelDQtyBreak3 = value
        End Set
    End Property
    Public Overridable Property PriceLevelEQtyBreak3 As String
        Get
            Return _PriceLevelEQtyBreak3
        End Get
        Set(value As String)
            _PriceLevelEQtyBreak3 = value
        End Set
    End Property
    Public Overridable Property PriceLevelFQtyBreak3 As String
        Get
            Return _PriceLevelFQtyBreak3
        End Get
        Set(value As String)
            _PriceLevelFQtyBreak3 = value
        End Set
    End Property
    Public Overridable Property PriceLevelAQtyBreak4 As String
        Get
            Return _PriceLevelAQtyBreak4
        End Get
        Set(value As String)
            _PriceLevelAQtyBreak4 = value
        End Set
    End Property
    Public Overridable Property PriceLevelBQtyBreak4 As String
        Get
            Return _PriceLevelBQtyBreak4
        End Get
        Set(value As String)
            _PriceLevelBQtyBreak4 = value
        End Set
    End Property
    Public Overridable Property PriceLevelCQtyBreak4 As String
        Get
            Return _PriceLevelCQtyBreak4
        End Get
        Set(value As String)
            _PriceLevelCQtyBreak4 = value
        End Set
    End Property
    Public Overridable Property PriceLevelDQtyBreak4 As String
        Get
            Return _PriceLevelDQtyBreak4
        End Get
        Set(value As String)
            _PriceLevelDQtyBreak4 = value
        End Set
    End Property
    Public Overridable Property PriceLevelEQtyBreak4 As String
        Get
            Return _PriceLevelEQtyBreak4
        End Get
        Set(value As String)
            _PriceLevelEQtyBreak4 = value
        End Set
    End Property
    Public Overridable Property PriceLevelFQtyBreak4 As String
        Get
            Return _PriceLevelFQtyBreak4
        End Get
        Set(value As String)
            _PriceLevelFQtyBreak4 = value
        End Set
    End Property
    Public Overridable Property PriceLevelAQtyBreak5 As String
        Get
            Return _PriceLevelAQtyBreak5
        End Get
        Set(value As String)
            _PriceLevelAQtyBreak5 = value
        End Set
    End Property
    Public Overridable Property PriceLevelBQtyBreak5 As String
        Get
            Return _PriceLevelBQtyBreak5
        End Get
        Set(value As String)
            _PriceLevelBQtyBreak5 = value
        End Set
    End Property
    Public Overridable Property PriceLevelCQtyBreak5 As String
        Get
            Return _PriceLevelCQtyBreak5
        End Get
        Set(value As String)
            _PriceLevelCQtyBreak5 = value
        End Set
    End Property
    Public Overridable Property PriceLevelDQtyBreak5 As String
        Get
            Return _PriceLevelDQtyBreak5
        End Get
        Set(value As String)
            _PriceLevelDQtyBreak5 = value
        End Set
    End Property
    Public Overridable Property PriceLevelEQtyBreak5 As String
        Get
            Return _PriceLevelEQtyBreak5
        End Get
        Set(value As String)
            _PriceLevelEQtyBreak5 = value
        End Set
    End Property
    Public Overridable Property PriceLevelFQtyBreak5 As String
        Get
            Return _PriceLevelFQtyBreak5
        End Get
        Set(value As String)
            _PriceLevelFQtyBreak5 = value
        End Set
    End Property
    ''' <summary>
    ''' InactiveItem is plain text with no check of allowed values. The accessor stores whatever
    ''' marker it is given and does nothing else when the value changes.
    ''' </summary>
    Public Overridable Property InactiveItem As String
        Get
            Return _InactiveItem
        End Get
        Set(value As String)
            _InactiveItem = value
        End Set
    End Property
    Public Overridable Property StandardCost As String
        Get
            ' This getter mirrors SellingPrice apart from its fallback. "$8.40" reads as "8.40"
            ' and every "$" is removed; the only difference is the value returned when the field
            ' is unset.
            Try
                ' An unset cost reads as an empty string.
                Return _StandardCost.Replace("$", "")
            Catch ex As Exception
                ' Returning empty text here means concatenation or comparison with the result
                ' never meets Nothing. A numeric conversion of "" will still fail in the caller.
                Return ""
            End Try
        End Get
        Set(value As String)
            ' As with SellingPrice, assigning Nothing keeps the old value.
            Try
                ' Assigning "$3" stores "3". Assigning "" stores "", which then reads as "" just
                ' like an unset cost, so the two cases cannot be told apart through the property.
                _StandardCost = value.Replace("$", "")
            Catch ex As Exception

            End Try
        End Set
    End Property

    ''' <summary>
    ''' Lookups match PeriodID and FinancialYear together, so PeriodID alone need not be unique
    ''' across years.
    ''' </summary>
    Protected Class SalesPeriod
        ''' <summary>
        ''' PeriodID and FinancialYear together form the key that GetSalesPeriodID compares.
        ''' ActualMonth is not read by that lookup, so it can hold any value without affecting which
        ''' entry is found.
        ''' </summary>
        Public PeriodID As Integer
        Public FinancialYear As Integer
        Public ActualMonth As Integer
    End Class

    ''' <summary>
    ''' Flat pricing row returned by GetRecordsWithPricingLevels. Numeric fields start at 0 and text
    ''' fields at Nothing until a subclass fills them.
    ''' </summary>
    Public Class MYOBPricingItems
        ''' <summary>
        ''' ItemID is an Integer key here, while ItemNumber keeps the text form used on Item, and
        ''' one row can carry both.
        ''' </summary>
        Public ItemID As Integer
        Public ItemNumber As String
        Public ItemName As String

        ''' <summary>
        ''' BaseSellingPrice is a Double, unlike the text SellingPrice on Item. A "$" or comma in
        ''' the source text would have to be removed before the value can be stored here.
        ''' </summary>
        Public BaseSellingPrice As Double
        Public SellPriceInclusive As String
        Public TaxPercentageRate As Double

        ''' <summary>
        ''' Each custom list appears here as a numeric ID alongside its text, whereas Item keeps a
        ''' single text field per list.
        ''' </summary>
        Public CustomList1ID As Integer
        Public CustomList1Text As String
        Public CustomList2ID As Integer
        Public CustomList2Text As String
        Public CustomList3ID As Integer
        Public CustomList3Text As String

        ''' <summary>
        ''' The quantity breaks are Double here but text on Item itself.
        ''' </summary>
        Public QuantityBreak1 As Double
        Public QuantityBreak2 As Double
        Public QuantityBreak3 As Double
        Public QuantityBreak4 As Double
        Public QuantityBreak5 As Double


    End Class

#Region "Public Methods"
    ''' <summary>
    ''' Every concrete source must implement all of these, because this class gives no default
    ''' behaviour.
    ''' </summary>
    Public MustOverride Function GetSkuList() As Dictionary(Of String, String)
    ''' <summary>
    ''' DeactivateItems takes an untyped ArrayList, so each implementation sets which element type
    ''' it expects. The Boolean result is the only report of the outcome given to callers.
    ''' </summary>
    Public MustOverride Overloads Function DeactivateItems(varItemList As ArrayList) As Boolean
    ''' <summary>
    ''' GetBasicRecords returns an ADODB recordset. With the defaults, no criteria or ordering text
    ''' is supplied and MakeSafe is True; how each argument is applied is left to the implementing
    ''' subclass.
    ''' </summary>
    Public MustOverride Overloads Function GetBasicRecords(Optional ByVal strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
    Public MustOverride Overloads Function getInventoriedItems() As ArrayList
    ''' <summary>
    ''' A NameValueCollection can hold several values under one key, unlike the Dictionary returned
    ''' by GetSkuList, so a repeated key here need not overwrite an earlier value.
    ''' </summary>
    Public MustOverride Overloads Function getNonSellableItemLocationQuantities() As Specialized.NameValueCollection
    ''' <summary>
    ''' GetRecordsWithPricingLevels returns an array of the flat MYOBPricingItems rows declared
    ''' above, and it passes an empty criteria string by default.
    ''' </summary>
    Public MustOverride Overloads Function GetRecordsWithPricingLevels(Optional strCriteria As String = "") As MYOBPricingItems()
    ''' <summary>
    ''' pbProgressBar is ByRef, so an implementation may replace the caller's reference. The default
    ''' ordering has spaces on both sides, so it can be appended straight after sCriteria.
    ''' </summary>
    Public MustOverride Overloads Function getReorderInfo(ByRef pbProgressBar As ProgressBar, Optional sCriteria As String = "", Optional sOrdering As String = " ORDER BY ItemID ") As ItemHistoryLine()
    ''' <summary>
    ''' GetGenericItems takes its options as one GEItemParams object and returns a generic List. The
    ''' other methods here return ArrayList, array or collection results instead.
    ''' </summary>
    Public MustOverride Overloads Function GetGenericItems(oParams As GEItemParams) As List(Of GEItem)
    ''' <summary>
    ''' setItemDimensionField takes only an Integer custom field ID, and its Boolean result is the
    ''' only outcome reported to callers.
    ''' </summary>
    Public MustOverride Overloads Function setItemDimensionField(intCustomFieldID As Integer) As Boolean
#End Region

    ''' <summary>
    ''' Items are indexed by ItemNumber by default. No companion record object is passed to the
    ''' base.
    ''' </summary>
    Public Sub New(Optional InputTable As String = "MYOB.Items", Optional IndexField As String = "ItemNumber", Optional OutputTable As String = "MYOB.Import_Items")
        ' A subclass that calls New with no arguments gets "MYOB.Items", "ItemNumber" and
        ' "MYOB.Import_Items" in that order. Passing only some arguments by name keeps the
        ' defaults for the rest.
        MyBase.New(InputTable, IndexField, OutputTable, Nothing)
    End Sub
    ''' <summary>
    ''' Returns the position in cSalesPeriods of the first period matching both ID and year, not the
    ''' PeriodID itself. Returns -1 when nothing matches. An empty array also gives -1, since its
    ''' upper bound of -1 skips the loop. A Nothing array or element gives -1 through the catch.
    ''' </summary>
    Protected Overridable Function GetSalesPeriodID(ByRef cSalesPeriods() As SalesPeriod, iPeriodID As Integer, iFinancialYear As Integer) As Integer
        ' The Try wraps the whole loop, so an exception raised at any element ends the search at
        ' once, even if a later element would have matched.
        Try
            Dim I As Integer
            ' GetUpperBound(0) is the last valid index, so an array of three periods is scanned at
            ' indexes 0, 1 and 2.
            For I = 0 To cSalesPeriods.GetUpperBound(0)
                ' Take entries (PeriodID 1, year 5), (PeriodID 1, year 6) and (PeriodID 2, year
                ' 6). A search for period 1 in year 6 skips index 0 on the year, matches index 1
                ' and returns 1. If two entries share both values, the lower index wins. And
                ' evaluates both Integer comparisons every time.
                If cSalesPeriods(I).PeriodID = iPeriodID And cSalesPeriods(I).FinancialYear = iFinancialYear Then Return I
            Next
            ' -1 can never be a valid array index, so a caller can test for it before indexing. It
            ' does not, however, tell a missed match apart from a failed search.
            Return -1
        Catch ex As Exception
            ' Any exception ends here, not only one from a Nothing array or element, and the
            ' result is the same -1 as for no match.
            Return -1
        End Try

    End Function

End Class
End Namespace
