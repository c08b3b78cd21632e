' Reads item data from the accounting tables through ADODB recordsets and turns it into the shapes
' other parts of the program use: raw recordsets, SKU maps, generic items with price breaks and
' tax, pricing-level rows, and reorder lines with twelve periods of sales history. It also writes
' rows to the import table to deactivate items or to seed a dimension custom field. Most readers
' first load small lookup tables (price levels, tax codes, custom lists, quantity breaks) into
' dictionaries or NameValueCollections and then join them in memory while walking the item
' recordset. Criteria strings are appended straight after the FROM clause, so callers must pass
' either an empty string or text that starts with WHERE.
Imports RalleBex.Common.DatabaseFunctions
Imports System.Web
Imports RalleBex.Tables.CYMELIA.Item
Imports RalleBex.Common

Namespace Tables.CYMELIA_19

    ''' <summary>
    ''' Item reader and writer whose queries use the schema-qualified table names shown below and
    ''' the inherited _INPUT_TABLE, _OUTPUT_TABLE and _INDEX_FIELD members.
    ''' </summary>
    Public Class Item
        Inherits CYMELIA.Item
        Public Sub New()
            ' Hands the base class the item table, its key column and the import table; the later
            ' queries read these back through the inherited members.
            MyBase.New("MYOB.Items", "ItemNumber", "MYOB.Import_Items")
        End Sub

        ''' <summary>
        ''' Runs strCompleteQuery with the caller's criteria and ordering. An empty ordering
        ''' defaults to sorting on the index column; MakeSafe is not read here.
        ''' </summary>
        Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            If Ordering = "" Then
                Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            End If

            ' The query has no WHERE of its own, so strCriteria must supply one, for example
            ' "WHERE ItemNumber = 'A1'".
            Dim strSQL As String = strCompleteQuery & strCriteria & " " & Ordering & ";"

            Return DatabaseFunctions.GetMYOBRecordset(strSQL, 150)
        End Function

        ''' <summary>
        ''' The item query with its tax and custom list joins, before any criteria or ordering.
        ''' </summary>
        Public ReadOnly Property strCompleteQuery As String
            Get
                Return "" & _
                "SELECT Item.*, Item.BaseSellingPrice AS SellingPrice, Item.PriceIsInclusive AS SellPriceInclusive, " & _
                "TaxPercentageRate, Custom1.CustomListText AS CustomList1Text, Custom1.CustomListName as CustomList1Name, " & _
                "Custom2.CustomListText AS CustomList2Text, Custom2.CustomListName as CustomList2Name, Custom3.CustomListText AS CustomList3Text , Custom3.CustomListName as CustomList3Name " & _
                "FROM MYOB.Items AS Item " & _
                "LEFT JOIN MYOB.TaxCodes AS Tax ON Item.SellTaxCodeID = Tax.TaxCodeID " & _
                "LEFT JOIN MYOB.CustomLists AS Custom1 ON Item.CustomList1ID = Custom1.CustomListID " & _
                "LEFT JOIN MYOB.CustomLists AS Custom2 ON Item.CustomList2ID = Custom2.CustomListID " & _
                "LEFT JOIN MYOB.CustomLists AS Custom3 ON Item.CustomList3ID = Custom3.CustomListID "
            End Get
        End Property


        ''' <summary>
        ''' Same as GetRecords but without the tax and custom list joins, so only Items columns come
        ''' back. Any exception gives Nothing instead of propagating.
        ''' </summary>
        Public Overrides Function GetBasicRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            Try
                Dim strSQL As String
                If Ordering = "" Then
                    Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
                End If
                strSQL = "SELECT * FROM MYOB.Items AS Item " & strCriteria & " " & Ordering & ";"
                Return DatabaseFunctions.GetMYOBRecordset(strSQL, 50)
            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Maps ItemNumber to ItemID for every item, taking both values as strings.
        ''' </summary>
        Public Overrides Function GetSkuList() As System.Collections.Generic.Dictionary(Of String, String)
            Try
                ' Uses the default criteria and ordering, so every item is read, sorted on the
                ' index column.
                Dim rsRecordset As ADODB.Recordset = GetBasicRecords
                Dim dList As New System.Collections.Generic.Dictionary(Of String, String)
                If Not IsNothing(rsRecordset) Then

                    While Not rsRecordset.EOF
                        ' Dictionary.Add throws on a repeated ItemNumber; the catch below then
                        ' swallows it, and the method returns Nothing instead of a partial map.
                        dList.Add(rsRecordset.Fields("ItemNumber").Value.ToString, rsRecordset.Fields("ItemID").Value.ToString)
                        rsRecordset.MoveNext()
                    End While
                    Return dList
                End If

            Catch ex As Exception

            End Try
            ' Reached when the recordset is Nothing or any step failed.
            Return Nothing
        End Function

        ''' <summary>
        ''' Builds one generic item per row of the input table, filling in price breaks, sell tax
        ''' code and inc/ex prices. The price, tax and custom list tables are each read once into
        ''' lookups before the item loop, so the item loop makes no per-item queries. Any failure is
        ''' rethrown wrapped in a single exception.
        ''' </summary>
        Public Overrides Function GetGenericItems(oParams As GEItemParams) As List(Of Tables.GenericEntites.GEItem)
            Try
                Dim strCriteria As String = oParams.getSQLCriteria
                Dim arrItems As New List(Of Tables.GenericEntites.GEItem)

                Dim arrItemPrices As New Dictionary(Of String, List(Of Tables.GenericEntites.GEItemPrice))
                Dim dTaxCodeLU As New Dictionary(Of Integer, String)
                Dim dTaxCodeRate As New Dictionary(Of Integer, Double)


                Dim nvCustomFields As New Specialized.NameValueCollection


                Dim strSQL As String = ""
                Dim rsRecordset As ADODB.Recordset
                ' Price level names keyed by PriceLevelID; a repeated ID makes Add throw and
                ' aborts the whole call.
                strSQL = "SELECT * FROM MYOB.PriceLevels ORDER BY PriceLevelID"
                Dim dPriceLevels As New Dictionary(Of String, String)
                rsRecordset = GetRecordset(strSQL, "")
                While Not rsRecordset.EOF
                    dPriceLevels.Add(rsRecordset.Fields("PriceLevelID").Value, rsRecordset.Fields("Description").Value)
                    rsRecordset.MoveNext()
                End While


                'Get item price per item - make a note of the mimimum price level/brake, will be used as the IsDefault Price break for our items table
                strSQL = "SELECT * FROM MYOB.ItemPrices ORDER BY ItemID, PriceLevel, QuantityBreak"
                rsRecordset = GetRecordset(strSQL, "")

                Dim prevItemID As String = ""
                ' Highest QuantityBreakAmount kept so far in the current level; -1 lets a first
                ' break of 0 pass the test further down.
                Dim iBreakAmount As Integer = -1
                ' QuantityBreak of the previous row. A drop in it marks the start of a new price
                ' level within the same item.
                Dim iBreakQuantity As Integer = -1

                Dim lstItemPrices As New List(Of Tables.GenericEntites.GEItemPrice)
                While Not rsRecordset.EOF
                    'Item Has changed
                    If prevItemID <> rsRecordset.Fields("ItemID").Value.ToString Then
                        If Not prevItemID = "" Then
                            'Set max qty of last price to 99999
                            If lstItemPrices.Count > 0 Then
                                If IsNothing(lstItemPrices(lstItemPrices.Count - 1).maxQty) Then
                                    lstItemPrices(lstItemPrices.Count - 1).maxQty = 99999
                                End If
                            End If
                            arrItemPrices.Add(prevItemID, lstItemPrices)
                        End If
                        lstItemPrices = New List(Of Tables.GenericEntites.GEItemPrice)
                        iBreakAmount = -1
                    End If

                    'New Price Level so reset the Break Amount
                    If iBreakQuantity > rsRecordset.Fields("QuantityBreak").Value Then
                        iBreakAmount = -1

                        If lstItemPrices.Count > 0 Then
                            If IsNothing(lstItemPrices(lstItemPrices.Count - 1).maxQty) Then
                                lstItemPrices(lstItemPrices.Count - 1).maxQty = 99999
                            End If
                        End If

                    End If
                    iBreakQuantity = rsRecordset.Fields("QuantityBreak").Value
                    prevItemID = rsRecordset.Fields("ItemID").Value.ToString


                    ''If the break amount is higher than the existing break (or no break set) set existing break to this one
                    If iBreakAmount < rsRecordset.Fields("QuantityBreakAmount").Value Then

                        iBreakAmount = rsRecordset.Fields("QuantityBreakAmount").Value

                        Dim iPrice As New Tables.GenericEntites.GEItemPrice


                        With iPrice
                            ' Exactly one of incPrice and exPrice is filled here, depending on the
                            ' row's inclusive flag; the other is derived once the item's tax rate
                            ' is known.
                            If rsRecordset.Fields("PriceIsInclusive").Value.ToString.ToUpper = "Y" Then
                                .incPrice = Val(rsRecordset.Fields("SellingPrice").Value)
                            Else
                                .exPrice = Val(rsRecordset.Fields("SellingPrice").Value)
                            End If
                            ' The level-A row with a break amount of 0 is flagged as the base
                            ' price.
                            If rsRecordset.Fields("PriceLevelNameID").Value = "PLA" And Val(rsRecordset.Fields("QuantityBreakAmount").Value) = 0 Then
                                .isBasePrice = True
                            End If
                            .PriceLevel = rsRecordset.Fields("PriceLevelNameID").Value.ToString
                            ' PriceLevelNameID must match a key loaded from PriceLevels; otherwise
                            ' the lookup throws and the whole call fails.
                            .PriceName = dPriceLevels(rsRecordset.Fields("PriceLevelNameID").Value.ToString)

                            ' The break amount is the last quantity of the previous band, so
                            ' amounts 0 and 10 give bands starting at 1 and 11.
                            .minQty = Val(rsRecordset.Fields("QuantityBreakAmount").Value) + 1

                            ' When this band starts above 1 it closes the previous one: with the
                            ' same level name, previous maxQty becomes minQty - 1 (11 gives 10);
                            ' with another name it is left open-ended at 99999.
                            If (.minQty > 1 And lstItemPrices.Count > 0) Then
                                If lstItemPrices(lstItemPrices.Count - 1).PriceName = .PriceName Then
                                    lstItemPrices(lstItemPrices.Count - 1).maxQty = .minQty - 1
                                Else
                                    lstItemPrices(lstItemPrices.Count - 1).maxQty = 99999
                                End If
                            End If

                        End With

                        lstItemPrices.Add(iPrice)
                    End If
                    rsRecordset.MoveNext()
                    ' Lets the UI keep handling events during long reads.
                    Application.DoEvents()
                End While

                'If waiting on last item then add it, if exists
                If prevItemID <> "" Then

                    'Set max qty of last price to 99999
                    If lstItemPrices.Count > 0 Then
                        If IsNothing(lstItemPrices(lstItemPrices.Count - 1).maxQty) Then
                            lstItemPrices(lstItemPrices.Count - 1).maxQty = 99999
                        End If
                    End If

                    arrItemPrices.Add(prevItemID, lstItemPrices)
                End If

                'Generate Tax codes - lookup 
                strSQL = "SELECT * FROM MYOB.TaxCodes ORDER BY TaxCodeID;"
                rsRecordset = GetRecordset(strSQL, "")
                While Not rsRecordset.EOF
                    If Not dTaxCodeLU.ContainsKey(rsRecordset.Fields("TaxCodeID").Value) Then
                        dTaxCodeLU.Add(rsRecordset.Fields("TaxCodeID").Value, rsRecordset.Fields("TaxCode").Value)
                    End If
                    If Not dTaxCodeRate.ContainsKey(rsRecordset.Fields("TaxCodeID").Value) Then
                        dTaxCodeRate.Add(rsRecordset.Fields("TaxCodeID").Value, rsRecordset.Fields("TaxPercentageRate").Value)
                    End If

                    rsRecordset.MoveNext()
                    Application.DoEvents()
                End While


                'Custom Fields
                strSQL = "SELECT * FROM MYOB.CustomLists ORDER BY CustomListID;"
                rsRecordset = GetRecordset(strSQL, "")
                While Not rsRecordset.EOF
                    nvCustomFields.Add("C:" & rsRecordset.Fields("CustomListID").Value, rsRecordset.Fields("CustomListText").Value)
                    rsRecordset.MoveNext()
                    Application.DoEvents()
                End While

                Dim rsRecords As ADODB.Recordset


                ' _INPUT_TABLE is the table name passed to the base constructor; criteria come
                ' from oParams.getSQLCriteria.
                strSQL = "SELECT Item.* FROM " & _INPUT_TABLE & " AS Item " & strCriteria & " ORDER BY ItemNumber;"
                rsRecords = DatabaseFunctions.GetMYOBRecordset(strSQL, 50)


                While Not rsRecords.EOF

                    Dim sPriceModifier As Double = 1
                    If dTaxCodeRate.ContainsKey(rsRecords.Fields("SellTaxCodeID").Value) Then
                        ' Turns a percentage rate into a multiplier: 10 gives 1.1, so an ex price
                        ' of 100 fills an inc price of 110. When SellTaxCodeID has no rate, the
                        ' multiplier stays 1.
                        sPriceModifier = dTaxCodeRate(rsRecords.Fields("SellTaxCodeID").Value) / 100 + 1
                    End If


                    ' oMyItem is a second reference to the same object, so settings made through
                    ' either name land on the item added to arrItems.
                    Dim oItem As New Tables.GenericEntites.MYOB19.GEMYOB19Item


                    Dim oMyItem As Tables.GenericEntites.MYOB19.GEMYOB19Item = oItem

                    With oItem

                        ' Optional parameters are copied onto the item before LoadRecordset,
                        ' leaving the item's defaults in place for those that are Nothing.
                        If Not IsNothing(oParams.SpecialLevel) Then
                            .sSpecialLevel = oParams.SpecialLevel
                        End If

                        If Not IsNothing(oParams.CategoryIDField) Then .iCategoryIDField = oParams.CategoryIDField
                        If Not IsNothing(oParams.CategoryListID) Then .iCategoryIDList = oParams.CategoryListID

                        If Not IsNothing(oParams.WeightField) Then .weightField = oParams.WeightField
                        If Not IsNothing(oParams.DimensionsField) Then .iDimensionField = oParams.DimensionsField

                        If Not IsNothing(oParams.MYOFile) AndAlso oParams.MYOFile.Length > 0 Then
                            oMyItem.sMYOFile = oParams.MYOFile
                        End If


                    End With
                    ' A failed load is logged as a minor error, but the item is still added to the
                    ' result.
                    If Not oMyItem.LoadRecordset(rsRecords) Then
                        DatabaseFunctions._LogErrors.AddGenericError(Nothing, [GetType].Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error Loading MYOB Record", "")
                    End If

                    With oMyItem
                        ' Maps the item's SellTaxCodeID to its code text; with no match,
                        ' sell_tax_code keeps whatever LoadRecordset set.
                        If dTaxCodeLU.ContainsKey(rsRecords.Fields("SellTaxCodeID").Value) Then
                            .sell_tax_code = dTaxCodeLU(rsRecords.Fields("SellTaxCodeID").Value)
                        End If
                        ' Price lists are keyed by ItemID as text, so internalIdField must hold
                        ' the same string for the lookup to hit.
                        If arrItemPrices.ContainsKey(.internalIdField) Then
                            .pricing = arrItemPrices(.internalIdField)
                            For x As Integer = 0 To .pricing.Count - 1
                                ' The missing side is filled from the other with the tax
                                ' multiplier: ex 100 at a 10% rate gives inc 110, and inc 110
                                ' gives ex 100.
                                Select Case True
                                    Case IsNothing(.pricing(x).incPrice) And Not IsNothing(.pricing(x).exPrice)
                                        .pricing(x).incPrice = .pricing(x).exPrice * sPriceModifier
                                    Case IsNothing(.pricing(x).exPrice) And Not IsNothing(.pricing(x).incPrice)
                                        .pricing(x).exPrice = .pricing(x).incPrice / sPriceModifier
                                    Case IsNothing(.pricing(x).exPrice) And Not IsNothing(.pricing(x).incPrice)
                                        .pricing(x).incPrice = 0
                                        .pricing(x).exPrice = 0
                                End Select
                            Next
                        End If

                    End With

                    ' Items are returned in ItemNumber order from the query above.
                    arrItems.Add(oItem)

                    Application.DoEvents()
                    rsRecords.MoveNext()
                End While
                Return arrItems
            Catch ex As Exception
                Throw New Exception("Error retrieving item prices", ex)
            End Try
        End Function

        ''' <summary>
        ''' Builds one pricing row per item with up to five level-A quantity breaks, the sell tax
        ''' rate and the three custom list ids and texts. Lookups are loaded first, then joined in
        ''' memory while walking the items.
        ''' </summary>
        Public Overrides Function GetRecordsWithPricingLevels(Optional strCriteria As String = "") As MYOBPricingItems()
            Try
                Dim arrItems As MYOBPricingItems() = New MYOBPricingItems() {}

                Dim nvQuantityBreaks As New Specialized.NameValueCollection
                Dim nvTaxCodes As New Specialized.NameValueCollection
                Dim nvCustomFields As New Specialized.NameValueCollection


                Dim strSQL As String = ""
                Dim rsRecordset As ADODB.Recordset

                'QuantityBreaks
                strSQL = "SELECT * FROM MYOB.ItemPrices WHERE PriceLevel = 'A' ORDER BY ItemID, QuantityBreak"
                rsRecordset = GetRecordset(strSQL, "")
                While Not rsRecordset.EOF
                    nvQuantityBreaks.Add(rsRecordset.Fields("ItemID").Value & ":" & rsRecordset.Fields("QuantityBreak").Value, rsRecordset.Fields("QuantityBreakAmount").Value)
                    rsRecordset.MoveNext()
                    Application.DoEvents()
                End While


                'Tax codes
                strSQL = "SELECT * FROM MYOB.TaxCodes ORDER BY TaxCodeID;"
                rsRecordset = GetRecordset(strSQL, "")
                While Not rsRecordset.EOF
                    ' Rates are keyed "T:" plus TaxCodeID; a repeated ID adds a second value under
                    ' the same key rather than replacing it.
                    nvTaxCodes.Add("T:" & rsRecordset.Fields("TaxCodeID").Value, rsRecordset.Fields("TaxPercentageRate").Value)
                    rsRecordset.MoveNext()
                    Application.DoEvents()
                End While

                'Custom Fields
                strSQL = "SELECT * FROM MYOB.CustomLists ORDER BY CustomListID;"
                rsRecordset = GetRecordset(strSQL, "")
                While Not rsRecordset.EOF
                    nvCustomFields.Add("C:" & rsRecordset.Fields("CustomListID").Value, rsRecordset.Fields("CustomListText").Value)
                    rsRecordset.MoveNext()
                    Application.DoEvents()
                End While


                'Items
                Dim rsRecords As ADODB.Recordset


                strSQL = "SELECT Item.* FROM " & _INPUT_TABLE & " AS Item " & strCriteria & " ORDER BY ItemNumber;"
                rsRecords = DatabaseFunctions.GetMYOBRecordset(strSQL, 50)

                While Not rsRecords.EOF

                    Dim myItem As New MYOBPricingItems
                    With myItem
                        .ItemID = rsRecords.Fields("ItemID").Value
                        .ItemNumber = rsRecords.Fields("ItemNumber").Value
                        .ItemName = rsRecords.Fields("ItemName").Value
                        .BaseSellingPrice = rsRecords.Fields("BaseSellingPrice").Value
                        .SellPriceInclusive = rsRecords.Fields("PriceIsInclusive").Value
                        ' An item whose tax code has no row gets Nothing here, since
                        ' NameValueCollection returns Nothing for a missing key.
                        .TaxPercentageRate = nvTaxCodes.Item("T:" & rsRecords.Fields("SellTaxCodeID").Value)
                        ' A failure reading any custom list column is logged as a warning and the
                        ' item is still added, with the fields set before the failure kept.
                        Try

                            .CustomList1ID = rsRecords.Fields("CustomList1ID").Value
                            .CustomList1Text = nvCustomFields.Item("C:" & rsRecords.Fields("CustomList1ID").Value)

                            .CustomList2ID = rsRecords.Fields("CustomList2ID").Value
                            .CustomList2Text = nvCustomFields.Item("C:" & rsRecords.Fields("CustomList2ID").Value)

                            .CustomList3ID = rsRecords.Fields("CustomList3ID").Value
                            .CustomList3Text = nvCustomFields.Item("C:" & rsRecords.Fields("CustomList3ID").Value)
                        Catch ex As Exception
                            DatabaseFunctions._LogErrors.AddGenericError(ex, [GetType].Name, Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Error loading custom list details", "")
                        End Try

                        ' Breaks that the item lacks come back as Nothing; no item gets more than
                        ' five break fields.
                        .QuantityBreak1 = nvQuantityBreaks.Item(.ItemID & ":" & 1)
                        .QuantityBreak2 = nvQuantityBreaks.Item(.ItemID & ":" & 2)
                        .QuantityBreak3 = nvQuantityBreaks.Item(.ItemID & ":" & 3)
                        .QuantityBreak4 = nvQuantityBreaks.Item(.ItemID & ":" & 4)
                        .QuantityBreak5 = nvQuantityBreaks.Item(.ItemID & ":" & 5)
                    End With

                    ' Appends to the array held in arrItems.
                    ModTransfer.clCommon.AddToArray(arrItems, myItem)

                    Application.DoEvents()

                    rsRecords.MoveNext()
                End While

                Return arrItems
            Catch ex As Exception
                Throw New Exception("Error retrieving item prices", ex)
            End Try
        End Function

        ''' <summary>
        ''' Marks each SKU inactive by sending import rows of the form 'SKU','Y'. Any exception
        ''' gives False.
        ''' </summary>
        Public Overrides Function DeactivateItems(varItemList As System.Collections.ArrayList) As Boolean
            Try
                Dim sSQLHeader As String = "INSERT INTO Myob.Import_Items (ItemNumber, InactiveItem) VALUES "
                Dim sSQLLine As String = ""
                Dim sSku As String = ""
                For Each sSku In varItemList
                    ' Quotes are doubled so a SKU like O'Neil becomes 'O''Neil'; rows are
                    ' separated by '|' for the split below.
                    sSQLLine &= "'" & sSku.Replace("'", "''") & "','Y'|"
                Next

                ' The accumulated text, passed through clPrisaVel.Chop, is split on '|' into one
                ' value tuple per entry, each sent with the INSERT header.
                Dim sSQL() As String = clPrisaVel.Chop(sSQLLine).Split("|")
                Return ExecuteMultiLineMYOBSQL(sSQL, sSQLHeader, True, Nothing)
            Catch ex As Exception
                Return False
            End Try


        End Function

        ''' <summary>
        ''' Writes 'L:0 D:0 H:0 W:0' into CustomField&lt;N&gt; for every item; intCustomFieldID 2
        ''' targets column CustomField2. Returns False on any exception.
        ''' </summary>
        Public Overrides Function setItemDimensionField(intCustomFieldID As Integer) As Boolean
            Try
                Dim strSQL As String
                strSQL = "SELECT ItemNumber FROM " & _INPUT_TABLE & " ORDER BY ItemNumber;"
                Dim rsItems As ADODB.Recordset = GetRecordset(strSQL, "")

                ' The column name is built from the integer parameter, so only the number varies
                ' in the SQL.
                Dim sSQLHeader As String = "INSERT INTO " & _OUTPUT_TABLE & " (ItemNumber, CustomField" & intCustomFieldID & ") VALUES "

                Dim sSQLLine As String = ""
                While Not rsItems.EOF
                    sSQLLine &= "'" & rsItems.Fields("ItemNumber").Value.ToString.Replace("'", "''") & "','L:0 D:0 H:0 W:0'|"

                    rsItems.MoveNext()
                    Application.DoEvents()
                End While
                Dim sSQL() As String = clPrisaVel.Chop(sSQLLine).Split("|")
                Return ExecuteMultiLineMYOBSQL(sSQL, sSQLHeader, True, Nothing)
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Returns the ItemNumber of each inventoried item in ItemNumber order; an empty list means
        ''' none were found, Nothing means the read failed.
        ''' </summary>
        Public Overrides Function getInventoriedItems() As System.Collections.ArrayList
            Try
                Dim arrSKU As New ArrayList
                Dim strSQL As String
                strSQL = "SELECT ItemNumber FROM " & _INPUT_TABLE & " WHERE ItemIsInventoried = 'Y' ORDER BY ItemNumber;"
                Dim rsItems As ADODB.Recordset = GetRecordset(strSQL, "")
                While Not rsItems.EOF
                    arrSKU.Add(rsItems.Fields("ItemNumber").Value.ToString)

                    rsItems.MoveNext()
                    Application.DoEvents()
                End While
                Return arrSKU
            Catch ex As Exception
                Return Nothing
            End Try
        End Function


        ''' <summary>
        ''' Builds one reorder line per item with stock figures, sales for the current and previous
        ''' twelve financial periods, and their max, min, average and months of stock. The progress
        ''' bar is reset and advanced once per item. Returns Nothing on any exception.
        ''' </summary>
        Public Overrides Function getReorderInfo(ByRef pbProgressBar As System.Windows.Forms.ProgressBar, Optional sCriteria As String = "", Optional sOrdering As String = " ORDER BY ItemID ") As Tables.CYMELIA.ItemHistoryLine()

            Try
                ' Thirteen slots: index 0 is the current period and 1 to 12 the periods before it.
                Dim arrPeriods(12) As Tables.CYMELIA.Item.SalesPeriod
                Dim oPeriod As New Tables.CYMELIA.Item.SalesPeriod

                Dim strSQL As String = "SELECT LastMonthInFinancialYear FROM DataFileInformation;"
                Dim rsReports As ADODB.Recordset = GetRecordset(strSQL, "")
                With oPeriod
                    ' The financial year is named after the calendar year it ends in: with year
                    ' end month 6, September gives next year and April gives this year.
                    .FinancialYear = Now.Year + 1
                    If rsReports.Fields("LastMonthInFinancialYear").Value >= Now.Month Then
                        .FinancialYear = Now.Year
                    End If
                    .ActualMonth = Now.Month
                    ' Period 1 is the month after year end: with year end 6, September gives 3 and
                    ' April gives -2 + 12 = 10.
                    .PeriodID = Now.Month - rsReports.Fields("LastMonthInFinancialYear").Value
                    If .PeriodID < 1 Then .PeriodID += 12
                End With


                arrPeriods(0) = oPeriod
                Dim CurrentPeriod As Integer = oPeriod.PeriodID
                Dim CurrentYear As Integer = oPeriod.FinancialYear
                ' Walks back one period at a time, wrapping from 1 to 12 and dropping the year;
                ' from period 3 the sequence is 2, 1, then 12 of the year before.
                For x As Integer = 1 To 12
                    oPeriod = New Tables.CYMELIA.Item.SalesPeriod

                    CurrentPeriod -= 1

                    If CurrentPeriod < 1 Then
                        CurrentPeriod += 12
                        CurrentYear -= 1
                    End If

                    oPeriod.PeriodID = CurrentPeriod
                    oPeriod.FinancialYear = CurrentYear

                    arrPeriods(x) = oPeriod

                Next


                ' After the loop CurrentYear is the oldest year needed, so history is read from
                ' then on, sorted by ItemID to match the item order.
                strSQL = "SELECT * FROM ItemSalesHistory WHERE FinancialYear >= " & CurrentYear & " ORDER BY ItemID, FinancialYear, Period;"
                Dim rsHistory As ADODB.Recordset = GetRecordset(strSQL, "")

                strSQL = "SELECT ItemID, ItemNumber, ItemName, QuantityOnHand, PurchaseOnOrder, SellOnOrder, MinLevelBeforeReorder, DefaultReorderQuantity FROM " & _INPUT_TABLE & " AS I " & sCriteria & " " & sOrdering & " "
                Dim rsItems As ADODB.Recordset = GetRecordset(strSQL, "")

                ' Sized from the item count; each item fills the next slot in iLineCount.
                Dim arrHistoryLines(rsItems.RecordCount - 1) As Tables.CYMELIA.ItemHistoryLine

                With pbProgressBar
                    .Value = 0
                    .Maximum = rsItems.RecordCount
                End With
                Dim rowBaseOffset As Integer = 0
                Dim iLineCount As Integer = 0


                ' rsHistory is a single cursor shared across all items, so this walk needs items
                ' in ascending ItemID (the default sOrdering) to line up with history rows.
                While Not rsItems.EOF
                    Dim myLine As New Tables.CYMELIA.ItemHistoryLine

                    With myLine
                        .Item_ID = rsItems.Fields("ItemID").Value
                        .Item_SKU = rsItems.Fields("ItemNumber").Value.ToString
                        .Item_Name = rsItems.Fields("ItemName").Value.ToString
                        .OnHand = Val(rsItems.Fields("QuantityOnHand").Value.ToString)
                        .OnOrder = Val(rsItems.Fields("PurchaseOnOrder").Value.ToString)
                        .Committed = Val(rsItems.Fields("SellOnOrder").Value)
                        ' Stock not yet committed: on hand 20, on order 5 and committed 3 give 22.
                        .Available = .OnHand + .OnOrder - .Committed
                        .MinLevel = Val(rsItems.Fields("MinLevelBeforeReorder").Value.ToString)
                        .DefaultReorderQuantity = Val(rsItems.Fields("DefaultReorderQuantity").Value.ToString)
                        ' Lines for items met after the history is used up get no sales, max, min
                        ' or average.
                        If Not rsHistory.EOF AndAlso rsHistory.RecordCount > 0 Then
                            While True
                                ' A history row for a later item stops the scan and is left for
                                ' the next item.
                                If Val(rsHistory.Fields("ItemID").Value) > .Item_ID Then Exit While

                                If Val(rsHistory.Fields("ItemID").Value) = .Item_ID Then
                                    ' A positive result fills the property SalesPeriod<n>, zero
                                    ' fills SalesCurrent, and any other value leaves the row
                                    ' unused.
                                    rowBaseOffset = GetSalesPeriodID(arrPeriods, rsHistory.Fields("Period").Value, rsHistory.Fields("FinancialYear").Value)
                                    If rowBaseOffset > 0 Then

                                        CallByName(myLine, "SalesPeriod" & rowBaseOffset, CallType.Set, rsHistory.Fields("UnitsSold").Value)
                                    ElseIf rowBaseOffset = 0 Then

                                        CallByName(myLine, "SalesCurrent", CallType.Set, rsHistory.Fields("UnitsSold").Value)
                                    End If
                                End If
                                Application.DoEvents()
                                rsHistory.MoveNext()
                                If rsHistory.EOF Then Exit While
                            End While
                            Dim intHighest As Integer = 0
                            Dim intLowest As Integer = 999999999
                            Dim intTotal As Integer = 0
                            Dim t As Integer = 1

                            For t = 1 To 12
                                ' Reads the twelve past periods by property name; SalesCurrent is
                                ' not part of these figures.
                                intHighest = Math.Max(intHighest, Val(CallByName(myLine, "SalesPeriod" & t, CallType.Get)))
                                intLowest = Math.Min(intLowest, Val(CallByName(myLine, "SalesPeriod" & t, CallType.Get)))
                                intTotal += Val(CallByName(myLine, "SalesPeriod" & t, CallType.Get))
                            Next

                            ' The starting value of 999999999 only survives if no period was read;
                            ' negatives are raised to 0.
                            intLowest = Math.Max(intLowest, 0)
                            intTotal = Math.Max(intTotal, 0)

                            .Max = intHighest
                            .Min = intLowest

                            ' Average over all twelve periods, with empty ones counting as 0: a
                            ' total of 120 gives 10.
                            .Avg = intTotal / 12

                            If .Avg > 0 Then
                                ' Months of stock at that rate: 22 available at an average of 10
                                ' gives 2.2; with no sales Est is left unset.
                                .Est = .Available / .Avg
                            End If
                        End If

                    End With
                    With pbProgressBar

                        ' Keeps the bar within Maximum even if more rows arrive than RecordCount
                        ' reported.
                        If .Value < .Maximum Then
                            .Increment(1)
                        Else
                            .Value = .Maximum
                        End If
                    End With


                    Application.DoEvents()
                    arrHistoryLines(iLineCount) = myLine
                    iLineCount += 1
                    rsItems.MoveNext()

                End While

                Return arrHistoryLines

            Catch ex As Exception
                Return Nothing
            End Try

        End Function
        ''' <summary>
        ''' Sums on-hand quantity per item across locations that cannot be sold from, keyed "I:"
        ''' plus ItemID; an item with 4 and 6 in two such locations gets "10". Returns an empty
        ''' collection on failure.
        ''' </summary>
        Public Overrides Function getNonSellableItemLocationQuantities() As System.Collections.Specialized.NameValueCollection
            Try
                Dim nvQuantities As New Specialized.NameValueCollection
                Dim sSQL As String = "SELECT ItemID, IL.QuantityOnHand " & _
                    " FROM MYOB.ItemLocations AS IL " & _
                    " INNER JOIN MYOB.Locations AS L ON L.LocationID = IL.LocationID " & _
                    " WHERE L.CanBeSold = 'N' "

                Dim rsQTY As ADODB.Recordset = GetRecordset(sSQL, "")
                While Not rsQTY.EOF
                    ' First location for an item is added as is; later ones are added to the
                    ' running total and stored back as text.
                    If Not IsNothing(nvQuantities.Item("I:" & rsQTY.Fields("ItemID").Value)) Then
                        Dim tmpQTY As Double = Val(nvQuantities.Item("I:" & rsQTY.Fields("ItemID").Value))
                        tmpQTY += Val(rsQTY.Fields("QuantityOnHand").Value)
                        nvQuantities.Set("I:" & rsQTY.Fields("ItemID").Value, CStr(tmpQTY))
                    Else
                        nvQuantities.Add("I:" & rsQTY.Fields("ItemID").Value, rsQTY.Fields("QuantityOnHand").Value)
                    End If
                    Application.DoEvents()
                    rsQTY.MoveNext()

                End While

                Return nvQuantities
            Catch ex As Exception
                Return New Specialized.NameValueCollection
            End Try

        End Function

    End Class
End Namespace
