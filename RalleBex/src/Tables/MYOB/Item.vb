' Wraps the Items table of the MYOB schema: one instance holds a single item as string properties,
' and its methods read or write item data in bulk. Read methods build SQL text, fetch ADODB
' recordsets through GetRecordset or DatabaseFunctions.GetMYOBRecordset, walk them with MoveNext
' until EOF, and turn the rows into generic entities, pricing records, string lists, per-location
' totals or reorder lines. Write methods build quoted value tuples joined by "|" and hand them,
' with an INSERT prefix naming the import table, to DatabaseFunctions.ExecuteMultiLineMYOBSQL.
' Table and key names come from the constructor and reach the code as _INPUT_TABLE, _OUTPUT_TABLE
' and _INDEX_FIELD. Most methods catch every exception and return Nothing, False or an empty
' collection, and the longer row loops call DoEvents so the Windows Forms UI keeps processing
' messages.
Imports ADODB
Imports System.Web
Imports RalleBex.Common

Namespace Tables.MYOB

    ''' <summary>
    ''' Every column is kept as a String, so numbers, prices and Y/N flags stay in whatever text
    ''' form the caller or loader supplies; no property validates or converts its value.
    ''' </summary>
    Public Class Item
        Inherits MYOB_Table

        ''' <summary>
        ''' Backing fields for the overridable properties below. Because they are Protected, a
        ''' subclass can write them directly, which skips the "$" removal that the SellingPrice and
        ''' StandardCost setters perform.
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
        Protected _SellingPrice As String
        Protected _SellUnitMeasure As String
        Protected _TaxCodeWhenSold As String
        Protected _SellPriceInclusive As String
        Protected _NumberItemsSellUnit As String
        Protected _QuantityBreak1 As String
        Protected _QuantityBreak2 As String
        Protected _QuantityBreak3 As String
        Protected _QuantityBreak4 As String
        Protected _QuantityBreak5 As String
        ''' <summary>
        ''' Thirty fields forming a grid of six price levels, A to F, by five quantity breaks; each
        ''' name carries the level letter first and the break number last, so PriceLevelCQtyBreak4
        ''' is level C at break 4.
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

        Public Overridable Property ItemNumber As String
            Get
                Return _ItemNumber
            End Get
            Set(ByVal value As String)
                _ItemNumber = value
            End Set
        End Property
        Public Overridable Property ItemName As String
            Get
                Return _ItemName
            End Get
            Set(ByVal value As String)
                _ItemName = value
            End Set
        End Property
        Public Overridable Property Buy As String
            Get
                Return _Buy
            End Get
            Set(ByVal value As String)
                _Buy = value
            End Set
        End Property
        Public Overridable Property Sell As String
            Get
                Return _Sell
            End Get
            Set(ByVal value As String)
                _Sell = value
            End Set
        End Property
        Public Overridable Property Inventory As String
            Get
                Return _Inventory
            End Get
            Set(ByVal value As String)
                _Inventory = value
            End Set
        End Property
        Public Overridable Property AssetAccount As String
            Get
                Return _AssetAccount
            End Get
            Set(ByVal value As String)
                _AssetAccount = value
            End Set
        End Property
        Public Overridable Property IncomeAccount As String
            Get
                Return _IncomeAccount
            End Get
            Set(ByVal value As String)
                _IncomeAccount = value
            End Set
        End Property
        Public Overridable Property ExpenseAccount As String
            Get
                Return _ExpenseAccount
            End Get
            Set(ByVal value As String)
                _ExpenseAccount = value
            End Set
        End Property
        Public Overridable Property ItemPicture As String
            Get
                Return _ItemPicture
            End Get
            Set(ByVal value As String)
                _ItemPicture = value
            End Set
        End Property
        Public Overridable Property Description As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property
        Public Overridable Property UseDescriptionOnSale As String
            Get
                Return _UseDescriptionOnSale
            End Get
            Set(ByVal value As String)
                _UseDescriptionOnSale = value
            End Set
        End Property
        Public Overridable Property CustomList1 As String
            Get
                Return _CustomList1
            End Get
            Set(ByVal value As String)
                _CustomList1 = value
            End Set
        End Property
        Public Overridable Property CustomList2 As String
            Get
                Return _CustomList2
            End Get
            Set(ByVal value As String)
                _CustomList2 = value
            End Set
        End Property
        Public Overridable Property CustomList3 As String
            Get
                Return _CustomList3
            End Get
            Set(ByVal value As String)
                _CustomList3 = value
            End Set
        End Property
        Public Overridable Property CustomField1 As String
            Get
                Return _CustomField1
            End Get
            Set(ByVal value As String)
                _CustomField1 = value
            End Set
        End Property
        Public Overridable Property CustomField2 As String
            Get
                Return _CustomField2
            End Get
            Set(ByVal value As String)
                _CustomField2 = value
            End Set
        End Property
        Public Overridable Property CustomField3 As String
            Get
                Return _CustomField3
            End Get
            Set(ByVal value As String)
                _CustomField3 = value
            End Set
        End Property
        Public Overridable Property PrimarySupplier As String
            Get
                Return _PrimarySupplier
            End Get
            Set(ByVal value As String)
                _PrimarySupplier = value
            End Set
        End Property
        Public Overridable Property SupplierItemNumber As String
            Get
                Return _SupplierItemNumber
            End Get
            Set(ByVal value As String)
                _SupplierItemNumber = value
            End Set
        End Property
        Public Overridable Property TaxCodeWhenBought As String
            Get
                Return _TaxCodeWhenBought
            End Get
            Set(ByVal value As String)
                _TaxCodeWhenBought = value
            End Set
        End Property
        Public Overridable Property BuyUnitMeasure As String
            Get
                Return _BuyUnitMeasure
            End Get
            Set(ByVal value As String)
                _BuyUnitMeasure = value
            End Set
        End Property
        Public Overridable Property NumberItemsBuyUnit As String
            Get
                Return _NumberItemsBuyUnit
            End Get
            Set(ByVal value As String)
                _NumberItemsBuyUnit = value
            End Set
        End Property
        Public Overridable Property ReorderQuantity As String
            Get
                Return _ReorderQuantity
            End Get
            Set(ByVal value As String)
                _ReorderQuantity = value
            End Set
        End Property
        Public Overridable Property MinimumLevel As String
            Get
                Return _MinimumLevel
            End Get
            Set(ByVal value As String)
                _MinimumLevel = value
            End Set
        End Property
        ''' <summary>
        ''' The "$" sign is removed both when the value is stored and when it is read, so a value
        ''' placed in the field by another route still comes back without it.
        ''' </summary>
        Public Overridable Property SellingPrice As String
            Get
                Try
                    ' Example: a stored "$12.50" is returned as "12.50". Replace is called on the
                    ' field itself, so a field that was never set throws here.
                    Return _SellingPrice.Replace("$", "")
                Catch ex As Exception
                    ' A null field reaches this branch and yields Nothing, whereas StandardCost
                    ' yields an empty string in the same case; callers that concatenate or compare
                    ' the two must allow for the difference.
                    Return Nothing
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    ' Assigning Nothing makes Replace throw; the empty Catch then leaves the
                    ' previous price untouched instead of clearing it.
                    _SellingPrice = value.Replace("$", "")
                Catch ex As Exception
                End Try
            End Set
        End Property
        Public Overridable Property SellUnitMeasure As String
            Get
                Return _SellUnitMeasure
            End Get
            Set(ByVal value As String)
                _SellUnitMeasure = value
            End Set
        End Property
        Public Overridable Property TaxCodeWhenSold As String
            Get
                Return _TaxCodeWhenSold
            End Get
            Set(ByVal value As String)
                _TaxCodeWhenSold = value
            End Set
        End Property
        Public Overridable Property SellPriceInclusive As String
            Get
                Return _SellPriceInclusive
            End Get
            Set(ByVal value As String)
                _SellPriceInclusive = value
            End Set
        End Property
        Public Overridable Property NumberItemsSellUnit As String
            Get
                Return _NumberItemsSellUnit
            End Get
            Set(ByVal value As String)
                _NumberItemsSellUnit = value
            End Set
        End Property
        Public Overridable Property QuantityBreak1 As String
            Get
                Return _QuantityBreak1
            End Get
            Set(ByVal value As String)
                _QuantityBreak1 = value
            End Set
        End Property
        Public Overridable Property QuantityBreak2 As String
            Get
                Return _QuantityBreak2
            End Get
            Set(ByVal value As String)
                _QuantityBreak2 = value
            End Set
        End Property
        Public Overridable Property QuantityBreak3 As String
            Get
                Return _QuantityBreak3
            End Get
            Set(ByVal value As String)
                _QuantityBreak3 = value
            End Set
        End Property
        Public Overridable Property QuantityBreak4 As String
            Get
                Return _QuantityBreak4
            End Get
            Set(ByVal value As String)
                _QuantityBreak4 = value
            End Set
        End Property
        Public Overridable Property QuantityBreak5 As String
            Get
                Return _QuantityBreak5
            End Get
            Set(ByVal value As String)
                _QuantityBreak5 = value
            End Set
        End Property
        Public Overridable Property PriceLevelAQtyBreak1 As String
            Get
                Return _PriceLevelAQtyBreak1
            End Get
            Set(ByVal value As String)
                _PriceLevelAQtyBreak1 = value
            End Set
        End Property
        Public Overridable Property PriceLevelBQtyBreak1 As String
            Get
                Return _PriceLevelBQtyBreak1
            End Get
            Set(ByVal value As String)
                _PriceLevelBQtyBreak1 = value
            End Set
        End Property
        Public Overridable Property PriceLevelCQtyBreak1 As String
            Get
                Return _PriceLevelCQtyBreak1
            End Get
            Set(ByVal value As String)
                _PriceLevelCQtyBreak1 = value
            End Set
        End Property
        Public Overridable Property PriceLevelDQtyBreak1 As String
            Get
                Return _PriceLevelDQtyBreak1
            End Get
            Set(ByVal value As String)
                _PriceLevelDQtyBreak1 = value
            End Set
        End Property
        Public Overridable Property PriceLevelEQtyBreak1 As String
            Get
                Return _PriceLevelEQtyBreak1
            End Get
            Set(ByVal value As String)
                _PriceLevelEQtyBreak1 = value
            End Set
        End Property
        Public Overridable Property PriceLevelFQtyBreak1 As String
            Get
                Return _PriceLevelFQtyBreak1
            End Get
            Set(ByVal value As String)
                _PriceLevelFQtyBreak1 = value
            End Set
        End Property
        Public Overridable Property PriceLevelAQtyBreak2 As String
            Get
                Return _PriceLevelAQtyBreak2
            End Get
            Set(ByVal value As String)
                _PriceLevelAQtyBreak2 = value
            End Set
        End Property
        Public Overridable Property PriceLevelBQtyBreak2 As String
            Get
                Return _PriceLevelBQtyBreak2
            End Get
            Set(ByVal value As String)
                _PriceLevelBQtyBreak2 = value
            End Set
        End Property
        Public Overridable Property PriceLevelCQtyBreak2 As String
            Get
                Return _PriceLevelCQtyBreak2
            End Get
            Set(ByVal value As String)
                _PriceLevelCQtyBreak2 = value
            End Set
        End Property
        Public Overridable Property PriceLevelDQtyBreak2 As String
            Get
                Return _PriceLevelDQtyBreak2
            End Get
            Set(ByVal value As String)
                _PriceLevelDQtyBreak2 = value
            End Set
        End Property
        Public Overridable Property PriceLevelEQtyBreak2 As String
            Get
                Return _PriceLevelEQtyBreak2
            End Get
            Set(ByVal value As String)
                _PriceLevelEQtyBreak2 = value
            End Set
        End Property
        Public Overridable Property PriceLevelFQtyBreak2 As String
            Get
                Return _PriceLevelFQtyBreak2
            End Get
            Set(ByVal value As String)
                _PriceLevelFQtyBreak2 = value
            End Set
        End Property
        Public Overridable Property PriceLevelAQtyBreak3 As String
            Get
                Return _PriceLevelAQtyBreak3
            End Get
            Set(ByVal value As String)
                _PriceLevelAQtyBreak3 = value
            End Set
        End Property
        Public Overridable Property PriceLevelBQtyBreak3 As String
            Get
                Return _PriceLevelBQtyBreak3
            End Get
            Set(ByVal value As String)
                _PriceLevelBQtyBreak3 = value
            End Set
        End Property
        Public Overridable Property PriceLevelCQtyBreak3 As String
            Get
                Return _PriceLevelCQtyBreak3
            End Get
            Set(ByVal value As String)
                _PriceLevelCQtyBreak3 = value
            End Set
        End Property
        Public Overridable Property PriceLevelDQtyBreak3 As String
            Get
                Return _PriceLevelDQtyBreak3
            End Get
            Set(ByVal value As String)
                _PriceLevelDQtyBreak3 = value
            End Set
        End Property
        Public Overridable Property PriceLevelEQtyBreak3 As String
            Get
                Return _PriceLevelEQtyBreak3
            End Get
            Set(ByVal value As String)
                _PriceLevelEQtyBreak3 = value
            End Set
        End Property
        Public Overridable Property PriceLevelFQtyBreak3 As String
            Get
                Return _PriceLevelFQtyBreak3
            End Get
            Set(ByVal value As String)
                _PriceLevelFQtyBreak3 = value
            End Set
        End Property
        Public Overridable Property PriceLevelAQtyBreak4 As String
            Get
                Return _PriceLevelAQtyBreak4
            End Get
            Set(ByVal value As String)
                _PriceLevelAQtyBreak4 = value
            End Set
        End Property
        Public Overridable Property PriceLevelBQtyBreak4 As String
            Get
                Return _PriceLevelBQtyBreak4
            End Get
            Set(ByVal value As String)
                _PriceLevelBQtyBreak4 = value
            End Set
        End Property
        Public Overridable Property PriceLevelCQtyBreak4 As String
            Get
                Return _PriceLevelCQtyBreak4
            End Get
            Set(ByVal value As String)
                _PriceLevelCQtyBreak4 = value
            End Set
        End Property
        Public Overridable Property PriceLevelDQtyBreak4 As String
            Get
                Return _PriceLevelDQtyBreak4
            End Get
            Set(ByVal value As String)
                _PriceLevelDQtyBreak4 = value
            End Set
        End Property
        Public Overridable Property PriceLevelEQtyBreak4 As String
            Get
                Return _PriceLevelEQtyBreak4
            End Get
            Set(ByVal value As String)
                _PriceLevelEQtyBreak4 = value
            End Set
        End Property
        Public Overridable Property PriceLevelFQtyBreak4 As String
            Get
                Return _PriceLevelFQtyBreak4
            End Get
            Set(ByVal value As String)
                _PriceLevelFQtyBreak4 = value
            End Set
        End Property
        Public Overridable Property PriceLevelAQtyBreak5 As String
            Get
                Return _PriceLevelAQtyBreak5
            End Get
            Set(ByVal value As String)
                _PriceLevelAQtyBreak5 = value
            End Set
        End Property
        Public Overridable Property PriceLevelBQtyBreak5 As String
            Get
                Return _PriceLevelBQtyBreak5
            End Get
            Set(ByVal value As String)
                _PriceLevelBQtyBreak5 = value
            End Set
        End Property
        Public Overridable Property PriceLevelCQtyBreak5 As String
            Get
                Return _PriceLevelCQtyBreak5
            End Get
            Set(ByVal value As String)
                _PriceLevelCQtyBreak5 = value
            End Set
        End Property
        Public Overridable Property PriceLevelDQtyBreak5 As String
            Get
                Return _PriceLevelDQtyBreak5
            End Get
            Set(ByVal value As String)
                _PriceLevelDQtyBreak5 = value
            End Set
        End Property
        Public Overridable Property PriceLevelEQtyBreak5 As String
            Get
                Return _PriceLevelEQtyBreak5
            End Get
            Set(ByVal value As String)
                _PriceLevelEQtyBreak5 = value
            End Set
        End Property
        Public Overridable Property PriceLevelFQtyBreak5 As String
            Get
                Return _PriceLevelFQtyBreak5
            End Get
            Set(ByVal value As String)
                _PriceLevelFQtyBreak5 = value
            End Set
        End Property
        Public Overridable Property InactiveItem As String
            Get
                Return _InactiveItem
            End Get
            Set(ByVal value As String)
                _InactiveItem = value
            End Set
        End Property
        ''' <summary>
        ''' Same "$" stripping as SellingPrice, but a never-set field reads back as "" rather than
        ''' Nothing.
        ''' </summary>
        Public Overridable Property StandardCost As String
            Get
                Try
                    Return _StandardCost.Replace("$", "")
                Catch ex As Exception
                    Return ""
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    ' As with SellingPrice, assigning Nothing is silently ignored and the field
                    ' keeps its earlier value.
                    _StandardCost = value.Replace("$", "")
                Catch ex As Exception
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Defaults target the MYOB.Items source table keyed by ItemNumber and the
        ''' MYOB.Import_Items import table; the fourth base-constructor argument is always Nothing
        ''' for this class.
        ''' </summary>
        Public Sub New(Optional ByVal InputTable As String = "MYOB.Items",
                       Optional ByVal IndexField As String = "ItemNumber",
                       Optional ByVal OutputTable As String = "MYOB.Import_Items")

            MyBase.New(InputTable, IndexField, OutputTable, Nothing)

        End Sub

        ''' <summary>
        ''' Returns every item joined to its selling tax rate and the text and name of its three
        ''' custom lists. strCriteria is pasted directly after the joins, so it must be empty or
        ''' start with WHERE (or another clause valid there); it is not escaped.
        ''' </summary>
        Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

            ' An empty Ordering falls back to ordering by the index field passed to the
            ' constructor, ItemNumber by default.
            If (Ordering = "") Then
                Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            End If

            ' BaseSellingPrice and PriceIsInclusive are aliased to SellingPrice and
            ' SellPriceInclusive, the names of this class's properties. All joins are LEFT joins,
            ' so items with no tax code or no custom list value still appear, with null values in
            ' the joined columns. The table name here is fixed, not _INPUT_TABLE.
            Return DatabaseFunctions.GetMYOBRecordset("SELECT Item.*, Item.BaseSellingPrice AS SellingPrice, Item.PriceIsInclusive AS SellPriceInclusive, TaxPercentageRate, " &
                                                            "Custom1.CustomListText AS CustomList1Text, Custom1.CustomListName as CustomList1Name, Custom2.CustomListText AS CustomList2Text, Custom2.CustomListName as CustomList2Name, " &
                                                            "Custom3.CustomListText AS CustomList3Text , Custom3.CustomListName as CustomList3Name FROM MYOB.Items AS Item " &
                                                            "LEFT JOIN MYOB.TaxCodes AS Tax ON Item.SellTaxCodeID = Tax.TaxCodeID " &
                                                            "LEFT JOIN MYOB.CustomLists AS Custom1 ON Item.CustomList1ID = Custom1.CustomListID " &
                                                            "LEFT JOIN MYOB.CustomLists AS Custom2 ON Item.CustomList2ID = Custom2.CustomListID " &
                                                            "LEFT JOIN MYOB.CustomLists AS Custom3 ON Item.CustomList3ID = Custom3.CustomListID " &
                                                            strCriteria & " " & Ordering & ";", 150)

        End Function

        ''' <summary>
        ''' Lighter variant of GetRecords that reads only the Items columns with no joins, using the
        ''' same criteria and default-ordering rules.
        ''' </summary>
        Public Overridable Function GetBasicRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

            If (Ordering = "") Then
                Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            End If

            ' As in GetRecords, strCriteria goes straight after the table alias and must supply
            ' its own WHERE keyword.
            Return DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.Items AS Item " & strCriteria & " " & Ordering & ";", 50)

        End Function

        ''' <summary>
        ''' Produces one MYOBPricingItems per item with tax rate, custom list texts and price level
        ''' A quantity-break prices. The three lookup tables are loaded in full first, so the item
        ''' pass costs one query plus in-memory lookups instead of one query per item. Any failure
        ''' is rethrown wrapped, not swallowed.
        ''' </summary>
        Public Function GetRecordsWithPricingLevels(Optional ByVal strCriteria As String = "") As MYOBPricingItems()

            Try

                ' Declared with upper bound -1, so the array starts empty and a query returning no
                ' items gives back a zero-length array rather than Nothing.
                Dim arrItems(-1) As MYOBPricingItems

                ' Each NameValueCollection serves as a string-keyed lookup; a key that is absent
                ' yields Nothing, and adding the same key twice makes the collection join both
                ' values with a comma.
                Dim cPriceLevels As New Specialized.NameValueCollection
                Dim cTaxRates As New Specialized.NameValueCollection
                Dim cCustomLists As New Specialized.NameValueCollection
                Dim strPriceLevels As String
                Dim PricingData As ADODB.Recordset

                'Get price breaks for each item
                strPriceLevels = "SELECT * FROM MYOB.ItemPrices WHERE PriceLevel = 'A' ORDER BY ItemID, QuantityBreak"
                ' Only price level A is loaded, so the QuantityBreak values on the results are
                ' level A prices; other levels are never read by this method.
                PricingData = GetRecordset(strPriceLevels, "")

                While PricingData.EOF = False

                    ' Key is "ItemID:QuantityBreak", e.g. item 42 at break 3 becomes "42:3",
                    ' matching the keys built for QuantityBreak1 to QuantityBreak5 below.
                    cPriceLevels.Add(PricingData.Fields("ItemID").Value & ":" & PricingData.Fields("QuantityBreak").Value, PricingData.Fields("QuantityBreakAmount").Value)

                    PricingData.MoveNext()

                End While

                'Get tax rates
                strPriceLevels = "SELECT * FROM MYOB.TaxCodes ORDER BY TaxCodeID;"
                PricingData = GetRecordset(strPriceLevels, "")

                While PricingData.EOF = False

                    ' The "T:" prefix keeps tax keys apart from other lookups; the item loop must
                    ' build its key the same way, from SellTaxCodeID.
                    cTaxRates.Add("T:" & PricingData.Fields("TaxCodeID").Value, PricingData.Fields("TaxPercentageRate").Value)

                    PricingData.MoveNext()

                End While

                'Get custom list values
                strPriceLevels = "SELECT * FROM MYOB.CustomLists ORDER BY CustomListID;"
                PricingData = GetRecordset(strPriceLevels, "")

                While PricingData.EOF = False

                    ' Custom list text keyed as "C:" plus the list ID, shared by all three custom
                    ' list slots of an item.
                    cCustomLists.Add("C:" & PricingData.Fields("CustomListID").Value, PricingData.Fields("CustomListText").Value)

                    PricingData.MoveNext()

                End While

                'Get items
                strPriceLevels = "SELECT Item.* FROM " & Me._INPUT_TABLE & " AS Item " &
                                                            strCriteria & " ORDER BY ItemNumber;"
                ' Unlike the lookup queries, this one reads _INPUT_TABLE, so a different input
                ' table given to the constructor changes only the item list; strCriteria must
                ' begin with WHERE if used.
                PricingData = DatabaseFunctions.GetMYOBRecordset(strPriceLevels, 50)

                While PricingData.EOF = False

                    Dim tmpPriceItem As New MYOBPricingItems

                    With tmpPriceItem
                        .ItemID = PricingData.Fields("ItemID").Value
                        .ItemNumber = PricingData.Fields("ItemNumber").Value
                        .ItemName = PricingData.Fields("ItemName").Value
                        .BaseSellingPrice = PricingData.Fields("BaseSellingPrice").Value
                        .SellPriceInclusive = PricingData.Fields("PriceIsInclusive").Value
                        ' An item whose SellTaxCodeID has no entry in the tax lookup gets Nothing
                        ' from the collection here.
                        .TaxPercentageRate = cTaxRates.Item("T:" & PricingData.Fields("SellTaxCodeID").Value)
                        ' The custom list assignments are grouped in their own Try so a bad ID on
                        ' one item logs a warning and leaves that item's remaining custom list
                        ' fields unset, while the item itself is still returned.
                        Try
                            .CustomList1ID = PricingData.Fields("CustomList1ID").Value
                            .CustomList1Text = cCustomLists.Item("C:" & PricingData.Fields("CustomList1ID").Value)
                            .CustomList2ID = PricingData.Fields("CustomList2ID").Value
                            .CustomList2Text = cCustomLists.Item("C:" & PricingData.Fields("CustomList2ID").Value)
                            .CustomList3ID = PricingData.Fields("CustomList3ID").Value
                            .CustomList3Text = cCustomLists.Item("C:" & PricingData.Fields("CustomList3ID").Value)
                        Catch ex As Exception
                            ' Logged at Warning severity through the shared error log, tagged with
                            ' this class and method name, and the loop carries on with the
                            ' quantity breaks.
                            Common.DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Error loading custom list details", "")
                        End Try
                        ' Breaks 1 to 5 are read by building the same "ItemID:break" keys used
                        ' when the price table was loaded; a break that the item lacks yields
                        ' Nothing from the lookup.
                        .QuantityBreak1 = cPriceLevels.Item(.ItemID & ":" & 1)
                        .QuantityBreak2 = cPriceLevels.Item(.ItemID & ":" & 2)
                        .QuantityBreak3 = cPriceLevels.Item(.ItemID & ":" & 3)
                        .QuantityBreak4 = cPriceLevels.Item(.ItemID & ":" & 4)
                        .QuantityBreak5 = cPriceLevels.Item(.ItemID & ":" & 5)
                    End With

                    ' arrItems is passed to the shared AddToArray helper together with the new
                    ' record; the array that helper leaves behind is what this method returns.
                    ModTransfer.clCommon.AddToArray(arrItems, tmpPriceItem)

                    ' Lets the Windows Forms message loop run between rows, so the UI stays
                    ' responsive, but other event handlers can run in the middle of this loop.
                    System.Windows.Forms.Application.DoEvents()

                    PricingData.MoveNext()

                End While

                Return arrItems

            Catch ex As Exception

                ' The original exception is kept as InnerException, so callers see both this
                ' message and the underlying cause.
                Throw New Exception("Error retrieving item prices", ex)

            End Try

        End Function

        ''' <summary>
        ''' Loads every row from GetRecords into a new GEMYOBItem via LoadRecordset. Any exception,
        ''' from the query or from a single row, discards the whole list and the method returns
        ''' Nothing, so callers must test for Nothing before iterating.
        ''' </summary>
        Public Function getItems(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "", Optional ByVal bMakeSafe As Boolean = True) As List(Of Tables.GenericEntites.GEItem)

            Try

                Dim temp As New Tables.GenericEntites.GEMYOBItem
                Dim cList As New List(Of Tables.GenericEntites.GEItem)
                Dim rsRecords As ADODB.Recordset = GetRecords(sCriteria, sOrdering, bMakeSafe)

                While Not rsRecords.EOF
                    ' A fresh instance per row is required because the list stores references;
                    ' reusing one object would leave every list entry pointing at the last row.
                    temp = New Tables.GenericEntites.GEMYOBItem
                    temp.LoadRecordset(rsRecords)
                    cList.Add(temp)
                    rsRecords.MoveNext()

                    System.Windows.Forms.Application.DoEvents()

                End While

                Return cList

            Catch ex As Exception

            End Try

            Return Nothing

        End Function

        ''' <summary>
        ''' Option-driven variant of getItems. Recognised keys are Criteria, Ordering, MakeSafe,
        ''' MYOFile, TaxRate, SpecialLevel, CategoryIDField, CategoryListID, WeightField and
        ''' DimensionField; any other key is ignored and absent keys keep their defaults.
        ''' </summary>
        Public Overridable Function getGEItems(ByVal sParams As Dictionary(Of String, Object), ByRef _LogErrors As clsErrorLogging) As List(Of Tables.GenericEntites.GEItem)

            Try
                'Params
                Dim sCriteria As String = ""
                ' Each option is looked up with ContainsKey first, so a missing key never throws;
                ' values are read as Object and converted implicitly to the local's type.
                If sParams.ContainsKey("Criteria") Then
                    sCriteria = sParams("Criteria")
                End If

                Dim sOrdering As String = ""
                If sParams.ContainsKey("Ordering") Then
                    sOrdering = sParams("Ordering")
                End If

                Dim bMakeSafe As Boolean = True
                If sParams.ContainsKey("MakeSafe") Then
                    ' Defaults to True when absent; a value that cannot be converted to Boolean
                    ' throws and the method returns Nothing.
                    bMakeSafe = sParams("MakeSafe")
                End If

                Dim sMYOFile As String = ""
                If sParams.ContainsKey("MYOFile") Then
                    sMYOFile = sParams("MYOFile")
                End If

                Dim temp As New Tables.GenericEntites.GEMYOBItem
                Dim cList As New List(Of Tables.GenericEntites.GEItem)
                Dim rsRecords As ADODB.Recordset = GetRecords(sCriteria, sOrdering, bMakeSafe)

                While Not rsRecords.EOF

                    temp = New Tables.GenericEntites.GEMYOBItem

                    ' Numeric options go through Val, so a non-numeric string quietly becomes 0
                    ' rather than raising an error. They are applied to every row's entity before
                    ' LoadRecordset runs.
                    If sParams.ContainsKey("TaxRate") Then
                        temp.dTaxRate = Val(sParams("TaxRate"))
                    End If
                    If sParams.ContainsKey("SpecialLevel") Then
                        temp.sSpecialLevel = Val(sParams("SpecialLevel"))
                    End If
                    If sParams.ContainsKey("CategoryIDField") Then
                        temp.iCategoryIDField = Val(sParams("CategoryIDField"))
                    End If
                    If sParams.ContainsKey("CategoryListID") Then
                        temp.iCategoryIDList = Val(sParams("CategoryListID"))
                    End If

                    If sParams.ContainsKey("WeightField") Then
                        temp.iWeightField = Val(sParams("WeightField"))
                    End If

                    If sParams.ContainsKey("DimensionField") Then
                        temp.iDimensionField = Val(sParams("DimensionField"))
                    End If

                    ' The same MYOFile value, empty when not supplied, is copied onto every
                    ' entity.
                    temp.sMYOFile = sMYOFile

                    temp.LoadRecordset(rsRecords)

                    cList.Add(temp)

                    System.Windows.Forms.Application.DoEvents()

                    rsRecords.MoveNext()

                End While

                ' On success the list may be empty but is never Nothing; the fallback below is
                ' reached only after an exception.
                Return cList

            Catch ex As Exception

            End Try

            Return Nothing

        End Function

        ''' <summary>
        ''' Writes one import row per item number with InactiveItem set to 'Y', so those items can
        ''' be marked inactive on import. Returns the result of the multi-line execution, or False
        ''' if building or running the SQL throws.
        ''' </summary>
        Public Function DeactivateItems(ByVal varItemList As System.Collections.ArrayList) As Boolean

            Try

                ' The target table is named literally here, not taken from _OUTPUT_TABLE, so an
                ' OutputTable passed to the constructor does not redirect this method.
                Dim strSQL As String = "INSERT INTO Myob.Import_Items (ItemNumber, InactiveItem) VALUES "
                Dim valSQL As String = ""
                Dim tmpItemNumber As String = ""

                For Each tmpItemNumber In varItemList

                    ' Single quotes are doubled so item numbers embed as SQL literals; e.g. O'Neil
                    ' and AB1 build "'O''Neil','Y'|'AB1','Y'|", one tuple per item, each followed
                    ' by the "|" separator.
                    valSQL += "'" & Replace(tmpItemNumber, "'", "''") & "','Y'|"

                Next

                ' The built text is passed through Chop and the result split on "|", giving the
                ' array of value tuples that ExecuteMultiLineMYOBSQL combines with the INSERT
                ' prefix.
                Dim arrSQL() As String = DatabaseFunctions.clPrisaVel.Chop(valSQL).Split("|"c)

                Return DatabaseFunctions.ExecuteMultiLineMYOBSQL(arrSQL, strSQL, True, Nothing)

            Catch ex As Exception
            End Try

            Return False

        End Function

        ''' <summary>
        ''' Writes the text "L:0 D:0 H:0 W:0" into one chosen custom field for every item in the
        ''' input table, through the output table. intCustomFieldID picks the column by number, e.g.
        ''' 2 targets CustomField2. Returns False if any step throws.
        ''' </summary>
        Public Function setItemDimensionField(intCustomFieldID As Integer) As Boolean

            Try


                Dim strExistingItemSql As String = "SELECT ItemNumber FROM " & Me._INPUT_TABLE & " ORDER BY ItemNumber;"
                Dim rsItems As ADODB.Recordset = GetRecordset(strExistingItemSql, "")
                ' The field number is concatenated into the column name unchecked, so a number
                ' with no matching CustomField column produces SQL that fails when executed.
                Dim strSQL As String = "INSERT INTO " & Me._OUTPUT_TABLE & " (ItemNumber, CustomField" & intCustomFieldID & ") VALUES "
                Dim valSQL As String = ""

                While Not rsItems.EOF

                    ' Every item gets the same literal value; existing custom field contents are
                    ' not read, so any prior value is replaced for all items on import.
                    valSQL += "'" & rsItems.Fields("ItemNumber").Value.ToString.Replace("'", "''") & "','L:0 D:0 H:0 W:0'|"
                    rsItems.MoveNext()
                    System.Windows.Forms.Application.DoEvents()

                End While

                ' Same "|" tuple separation and Chop-then-split step as DeactivateItems.
                Dim arrSQL() As String = DatabaseFunctions.clPrisaVel.Chop(valSQL).Split("|"c)

                Return DatabaseFunctions.ExecuteMultiLineMYOBSQL(arrSQL, strSQL, True, Nothing)

            Catch ex As Exception

            End Try

            Return False

        End Function

        ''' <summary>
        ''' Returns the item numbers of items flagged ItemIsInventoried = 'Y', in ItemNumber order,
        ''' as strings.
        ''' </summary>
        Public Overridable Function getInventoriedItems() As ArrayList

            Try

                Dim lstInventoriedItems As New ArrayList

                Dim strInventorySQL As String = "SELECT ItemNumber FROM " & Me._INPUT_TABLE & " WHERE ItemIsInventoried = 'Y' ORDER BY ItemNumber;"
                Dim rsItems As ADODB.Recordset = GetRecordset(strInventorySQL, "")

                While Not rsItems.EOF

                    lstInventoriedItems.Add(rsItems.Fields("ItemNumber").Value.ToString)
                    rsItems.MoveNext()
                    System.Windows.Forms.Application.DoEvents()

                End While

                Return lstInventoriedItems

            Catch ex As Exception
            End Try

            ' Nothing means the query or the loop failed; no matching items gives an empty
            ' ArrayList instead.
            Return Nothing

        End Function

        ''' <summary>
        ''' Builds one ItemHistoryLine per item with stock position, unit sales for the current
        ''' financial period and the twelve before it, and max, min, average and cover estimates. It
        ''' merges two recordsets in a single pass, so both must be sorted by ascending ItemID.
        ''' pbProgressBar is reset and advanced per item. Any exception returns Nothing.
        ''' </summary>
        Public Function getReorderInfo(ByRef pbProgressBar As System.Windows.Forms.ProgressBar, Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = " ORDER BY ItemID ") As Tables.ItemHistoryLine()

            Try

                'Define array of sales periods and add next year's sales
                Dim arrSalesPeriods(12) As SalesPeriod
                ' arrSalesPeriods(0) is the current period and indices 1 to 12 are the twelve
                ' periods before it, newest first; the index later picks which SalesPeriodN
                ' property receives a row's units.
                Dim tmpSalesPeriod As SalesPeriod = New SalesPeriod

                'Get the month in the financial year
                Dim strLastMonthInFinancialYear As String = "SELECT LastMonthInFinancialYear FROM DataFileInformation;"
                Dim rsFYData As ADODB.Recordset = GetRecordset(strLastMonthInFinancialYear, "")

                ' A financial year is labelled by the calendar year it ends in: once the current
                ' month is past LastMonthInFinancialYear, the current period belongs to next
                ' year's label.
                tmpSalesPeriod.FinancialYear = Now.Year + 1
                ' Only the first row of DataFileInformation is read; an empty result would throw
                ' here and the method would return Nothing.
                If rsFYData.Fields("LastMonthInFinancialYear").Value >= Now.Month Then
                    tmpSalesPeriod.FinancialYear = Now.Year
                End If

                tmpSalesPeriod.ActualMonth = Now.Month
                ' Period 1 is the month after the financial year ends and 12 is its last month.
                ' Example: year ends in month 6, now month 9: 9 - 6 = 3, financial year label is
                ' next year. Now month 3: 3 - 6 = -3, normalised to 9, label is this year.
                tmpSalesPeriod.PeriodID = Now.Month - rsFYData.Fields("LastMonthInFinancialYear").Value

                'Normalise period
                If (tmpSalesPeriod.PeriodID < 1) Then
                    tmpSalesPeriod.PeriodID += 12
                End If

                'Add the new element to the array and loop through the remaining 12 months, adding as we go.
                arrSalesPeriods(0) = tmpSalesPeriod

                ' These counters walk backwards from the current period and, after the loop,
                ' dblYear holds the oldest financial year touched, which bounds the history query.
                Dim dblMonth As Integer = tmpSalesPeriod.PeriodID
                Dim dblYear As Integer = tmpSalesPeriod.FinancialYear

                ' Example: current period 3 of year Y+1 gives entries 2 and 1 of Y+1, then 12, 11,
                ' down to 3 of year Y at index 12, so index 12 is the same period one year
                ' earlier.
                For i As Integer = 1 To 12

                    tmpSalesPeriod = New SalesPeriod

                    'Subtract 1 from Month
                    dblMonth -= 1

                    'And normalise if reqd
                    If dblMonth < 1 Then
                        dblMonth += 12
                        dblYear -= 1
                    End If

                    tmpSalesPeriod.PeriodID = dblMonth
                    tmpSalesPeriod.FinancialYear = dblYear

                    arrSalesPeriods(i) = tmpSalesPeriod
                Next

                'Get order and sales data
                Dim strOrderSQL As String = "SELECT * FROM ItemSalesHistory WHERE FinancialYear >= " & dblYear & " ORDER BY ItemID, FinancialYear, Period;"
                ' FinancialYear >= dblYear also fetches periods of that oldest year that fall
                ' outside the thirteen tracked; GetSalesPeriodID returns -1 for those and they are
                ' skipped.
                Dim rsOrderData As ADODB.Recordset = GetRecordset(strOrderSQL, "")
                ' sCriteria and sOrdering are pasted in unescaped; the ItemID ordering from the
                ' default is what the merge loop relies on, so a caller-supplied ordering must
                ' keep ascending ItemID or history rows will be skipped or misassigned.
                Dim strReorderSQL As String = "SELECT ItemID, ItemNumber, ItemName, QuantityOnHand, PurchaseOnOrder, SellOnOrder, MinLevelBeforeReorder, DefaultReorderQuantity FROM " & Me._INPUT_TABLE & " AS I " & sCriteria & " " & sOrdering & " "
                Dim rsReorderData As ADODB.Recordset = GetRecordset(strReorderSQL, "")
                ' One slot per item; the loop fills 0 to RecordCount - 1.
                Dim arrItemRows() As ItemHistoryLine = New ItemHistoryLine(rsReorderData.RecordCount - 1) {}

                ' The bar's maximum is the item count; the per-item step below never pushes Value
                ' beyond it.
                pbProgressBar.Value = 0
                pbProgressBar.Maximum = rsReorderData.RecordCount

                Dim intSalesPeriodID As Integer = 0
                Dim intRowIndex As Integer = 0

                While Not rsReorderData.EOF

                    Dim temp As New ItemHistoryLine

                    With temp

                        .Item_ID = rsReorderData.Fields("ItemID").Value
                        .Item_SKU = rsReorderData.Fields("ItemNumber").Value.ToString
                        .Item_Name = rsReorderData.Fields("ItemName").Value.ToString
                        .OnHand = Val(rsReorderData.Fields("QuantityOnHand").Value.ToString)
                        .OnOrder = Val(rsReorderData.Fields("PurchaseOnOrder").Value.ToString)
                        .Committed = Val(rsReorderData.Fields("SellOnOrder").Value)
                        ' Example: 10 on hand + 5 on purchase order - 3 committed to sales orders
                        ' gives 12 available.
                        .Available = (.OnHand + .OnOrder - .Committed)
                        .MinLevel = Val(rsReorderData.Fields("MinLevelBeforeReorder").Value.ToString)
                        .DefaultReorderQuantity = Val(rsReorderData.Fields("DefaultReorderQuantity").Value.ToString)

                        ' Merge step: the history cursor advances past rows whose ItemID is at
                        ' most the current item's and stops on the first higher ItemID, leaving
                        ' that row for the next item. Once the history recordset reaches EOF, this
                        ' whole block is skipped for all remaining items, so their Max, Min, Avg
                        ' and Est stay unset.
                        If rsOrderData.EOF = False AndAlso rsOrderData.RecordCount > 0 Then

                            'Populate order data
                            While Val(rsOrderData.Fields("ItemID").Value) <= .Item_ID

                                ' Rows for lower ItemIDs that have no entry in the item list are
                                ' consumed and discarded by this loop.
                                If Val(rsOrderData.Fields("ItemID").Value) = .Item_ID Then
                                    Dim simplePeriod As Integer = rsOrderData.Fields("Period").Value
                                    Dim FinancialYear As Integer = rsOrderData.Fields("FinancialYear").Value

                                    ' Maps the row's period and financial year to a slot: 0 is the
                                    ' current period, 1 to 12 the earlier periods, -1 anything
                                    ' outside the window.
                                    intSalesPeriodID = GetSalesPeriodID(arrSalesPeriods, simplePeriod, FinancialYear)
                                    If intSalesPeriodID > 0 Then
                                        ' Sets the property named SalesPeriod1 to SalesPeriod12 by
                                        ' name at run time; ItemHistoryLine must expose properties
                                        ' with exactly these names, or CallByName throws and the
                                        ' whole method returns Nothing.
                                        CallByName(temp, "SalesPeriod" & intSalesPeriodID, CallType.Set, rsOrderData.Fields("UnitsSold").Value)
                                    ElseIf intSalesPeriodID = 0 Then
                                        ' Current-period sales go into SalesCurrent and are kept
                                        ' out of the twelve-period statistics below.
                                        CallByName(temp, "SalesCurrent", CallType.Set, rsOrderData.Fields("UnitsSold").Value)
                                    End If

                                End If
                                System.Windows.Forms.Application.DoEvents()
                                rsOrderData.MoveNext()
                                ' The EOF check after MoveNext is needed because the While
                                ' condition reads Fields, which would fail on a recordset past its
                                ' last row.
                                If rsOrderData.EOF = True Then
                                    Exit While
                                End If
                            End While

                            'Calculate max and min averages across the most recent 12 periods
                            Dim maxSales As Integer = 0
                            ' Starts above any realistic count so the first Math.Min always
                            ' replaces it.
                            Dim minSales As Integer = 999999999
                            Dim avgSales As Integer = 0

                            ' Only slots 1 to 12 are scanned, so the statistics cover the twelve
                            ' completed periods and exclude the current one.
                            For ix As Integer = 1 To 12
                                maxSales = Math.Max(maxSales, Val(CallByName(temp, "SalesPeriod" & ix, CallType.Get)))
                                minSales = Math.Min(minSales, Val(CallByName(temp, "SalesPeriod" & ix, CallType.Get)))
                                avgSales += Val(CallByName(temp, "SalesPeriod" & ix, CallType.Get))
                            Next

                            ' Any negative minimum or total, for example from returns exceeding
                            ' sales, is clamped to 0.
                            minSales = Math.Max(minSales, 0)
                            avgSales = Math.Max(avgSales, 0)

                            .Max = maxSales
                            .Min = minSales
                            ' Total divided by a fixed 12, so periods with no sales row count as
                            ' zero; e.g. sales summing to 240 give an average of 20 per period.
                            .Avg = (avgSales / 12)

                            ' Est is the number of average periods the available stock covers,
                            ' e.g. 50 available / 20 average = 2.5; an item with no average sales
                            ' keeps its default Est, which also avoids dividing by zero.
                            If .Avg > 0 Then
                                .Est = .Available / .Avg
                            End If

                        End If
                    End With

                    ' Increment is used while below the maximum; otherwise Value is pinned to
                    ' Maximum so more rows than expected cannot push it out of range.
                    With pbProgressBar
                        If .Value < .Maximum Then
                            .Increment(1)
                        Else
                            .Value = .Maximum
                        End If
                    End With

                    System.Windows.Forms.Application.DoEvents()
                    ' intRowIndex matches the recordset position, so items fill the array in the
                    ' order the reorder query returned them.
                    arrItemRows(intRowIndex) = temp

                    intRowIndex += 1
                    rsReorderData.MoveNext()

                End While

                Return arrItemRows

            Catch ex As Exception
            End Try

            ' An empty item query returns a zero-length array, whereas Nothing signals that an
            ' exception occurred.
            Return Nothing

        End Function

        ''' <summary>
        ''' Totals QuantityOnHand per item across all locations flagged CanBeSold = 'N'. Keys are
        ''' "I:" plus the ItemID; items with no such stock have no key, so callers get Nothing for
        ''' them. Returns an empty collection if anything fails.
        ''' </summary>
        Public Function getNonSellableItemLocationQuantities() As Specialized.NameValueCollection

            Try

                Dim cLocationQty As New Specialized.NameValueCollection

                ' The inner join means only locations present in MYOB.Locations contribute, and
                ' only ItemID and the location quantity are selected.
                Dim sLocationQtySQL As String = "SELECT ItemID, IL.QuantityOnHand " & _
                                                " FROM MYOB.ItemLocations AS IL " & _
                                                " INNER JOIN MYOB.Locations AS L ON L.LocationID = IL.LocationID " & _
                                                " WHERE L.CanBeSold = 'N' "

                Dim rsLocationData As ADODB.Recordset = GetRecordset(sLocationQtySQL, "")
                Dim dQty As Double

                While Not rsLocationData.EOF

                    ' Existing key: its stored text is parsed, the new quantity added, and the sum
                    ' written back with Set. Example: item 7 with 3 at one non-sellable location
                    ' and 4 at another ends with "I:7" = 7.
                    If IsNothing(cLocationQty.Item("I:" & rsLocationData.Fields("ItemID").Value)) = False Then

                        dQty = Val(cLocationQty.Item("I:" & rsLocationData.Fields("ItemID").Value))
                        dQty += Val(rsLocationData.Fields("QuantityOnHand").Value)

                        cLocationQty.Set("I:" & rsLocationData.Fields("ItemID").Value, dQty)

                    Else

                        ' First location for an item: the raw field value is stored; later
                        ' locations replace it with the running sum.
                        cLocationQty.Add("I:" & rsLocationData.Fields("ItemID").Value, rsLocationData.Fields("QuantityOnHand").Value)

                    End If

                    System.Windows.Forms.Application.DoEvents()

                    rsLocationData.MoveNext()

                End While

                Return cLocationQty

            Catch ex As Exception

            End Try

            ' A failure returns an empty collection rather than Nothing, so callers can always
            ' call Item on the result.
            Return New Specialized.NameValueCollection

        End Function

        ''' <summary>
        ''' Linear search for the first entry matching both period and financial year; the returned
        ''' index is the slot getReorderInfo writes to, 0 for the current period and 1 to 12 for
        ''' earlier ones.
        ''' </summary>
        Protected Function GetSalesPeriodID(ByRef cSalesPeriods() As SalesPeriod, ByVal iPeriodID As Integer, ByVal iFinancialYear As Integer) As Integer

            Try

                For i As Integer = 0 To cSalesPeriods.GetUpperBound(0)

                    If cSalesPeriods(i).PeriodID = iPeriodID And cSalesPeriods(i).FinancialYear = iFinancialYear Then
                        Return i
                    End If

                Next

                ' -1 means the period lies outside the thirteen-entry window; getReorderInfo
                ' ignores such rows.
                Return -1

            Catch ex As Exception
            End Try

            Return -1

        End Function

        ''' <summary>
        ''' Plain data holder filled by GetRecordsWithPricingLevels. QuantityBreak1 to
        ''' QuantityBreak5 hold price level A prices for each break, and unlike Item these fields
        ''' are typed as numbers.
        ''' </summary>
        Public Class MYOBPricingItems

            Public ItemID As Integer
            Public ItemNumber As String
            Public ItemName As String
            Public BaseSellingPrice As Double
            Public SellPriceInclusive As String
            Public TaxPercentageRate As Double
            Public CustomList1ID As Integer
            Public CustomList1Text As String
            Public CustomList2ID As Integer
            Public CustomList2Text As String
            Public CustomList3ID As Integer
            Public CustomList3Text As String
            Public QuantityBreak1 As Double
            Public QuantityBreak2 As Double
            Public QuantityBreak3 As Double
            Public QuantityBreak4 As Double
            Public QuantityBreak5 As Double

        End Class

        ''' <summary>
        ''' One entry of the rolling window built in getReorderInfo. ActualMonth is set only on the
        ''' current-period entry at index 0.
        ''' </summary>
        Protected Class SalesPeriod
            ''' <summary>
            ''' Month position within the financial year, from 1 (the month after
            ''' LastMonthInFinancialYear) to 12 (that month itself).
            ''' </summary>
            Public PeriodID As Integer
            Public FinancialYear As Integer
            Public ActualMonth As Integer
        End Class

    End Class

End Namespace
