' Connects the generic accounting interface to one accounting database, reading and writing
' through ADODB recordsets and the CustomerCard, CustomList, Item, Tax, ItemSale and sale-line
' table classes. Each of these table objects is handed the inherited _ConnectedDatabase, so every
' query runs on the same connection. Reads turn recordset rows into generic entities. Writes load
' a generic entity into a table object, call Store, and copy that object's error entries into the
' inherited _LogErrors. Salesperson, card, email and shipping lookups load their dictionaries or
' collections once, the first time they are needed, and reuse them afterwards. LoadSaleDefaults
' turns option values into GESaleParams fields, and PutSale then reads those fields when it builds
' and stores a sale.
Imports ADODB
Imports ModTransfer.clCommon
Imports PrisaVel.Collections
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Tables.CYMELIA_19

Namespace Tables.GenericEntites.MYOB19

    ''' <summary>
    ''' Overrides each GEAccountingSystem member for this accounting database. The protected Load
    ''' methods fill the shared cache fields that the public lookups below read, and each lookup
    ''' triggers its own Load method when its cache is still Nothing.
    ''' </summary>
    Public Class MYOB19AccountingSystem
        Inherits GEAccountingSystem

        ''' <summary>
        ''' Only sets the display name, the system type ID and the logo. No database work happens
        ''' here; data methods need _ConnectedDatabase to be assigned first.
        ''' </summary>
        Sub New()
            _AccountingName = "MYOB Accountright 19"
            _AccountingSystemID = GEAccountingSystem.AccountingSystemType.AccountrightClassic
            _Logo = My.Resources.accounting_myob_19
        End Sub

        '****************************
        '* Accounting card
        '****************************
#Region "Accounting card"

#Region "Gets"
        ''' <summary>
        ''' Fetching a single customer is not implemented and always throws; GetCustomers is the
        ''' read path this class provides.
        ''' </summary>
        Public Overrides Function GetCustomer(oParams As GECustomerParams) As GECustomerEntity
            Throw New NotImplementedException
        End Function
        ''' <summary>
        ''' CustomerCard.GetGenericCustomers does all the filtering and mapping. Any exception is
        ''' rethrown wrapped, with the original as InnerException, so a failure reaches the caller
        ''' instead of becoming Nothing.
        ''' </summary>
        Public Overrides Function GetCustomers(oParams As GECustomerParams) As List(Of GECustomerEntity)
            Dim oReturn As List(Of GECustomerEntity)

            Dim clCards As New CustomerCard
            clCards._ConnectedDatabase = _ConnectedDatabase

            Try
                '* Get cards from MYOB
                oReturn = clCards.GetGenericCustomers(oParams)

            Catch ex As Exception
                Throw New Exception("Unable to load Customers", ex)
            End Try

            Return oReturn
        End Function
#End Region

#Region "Puts"
        ''' <summary>
        ''' Loads the generic customer into a CustomerCard, stores it, and returns Store's result.
        ''' When the result is False, the card's error entries are appended to _LogErrors so the
        ''' caller can see why. Exceptions are rethrown wrapped rather than turned into False.
        ''' </summary>
        Public Overrides Function PutCustomer(ByVal NewCustomer As GECustomerEntity) As Boolean
            Dim bReturn As Boolean

            Try
                '* Load to MYOB
                Dim clCard As RalleBex.Tables.CYMELIA.CustomerCard = New CustomerCard
                clCard._ConnectedDatabase = _ConnectedDatabase
                clCard.LoadFromGECustomer(NewCustomer)

                '* Save
                bReturn = clCard.Store(False, "", False)

                '* Handle errors
                If bReturn = False AndAlso IsNothing(clCard.__LogErrors) = False Then
                    For Each clEntry As ErrorLogEntry In clCard.__LogErrors.LogEntries
                        clCommon.AddToArray(Of ErrorLogEntry)(_LogErrors.LogEntries, clEntry)
                    Next
                End If

            Catch ex As Exception
                Throw New Exception("Unable to  Save Customer", ex)
            End Try

            Return bReturn
        End Function
#End Region

#End Region

        '****************************
        '* Department(s)
        '****************************
#Region "Department(s)"

#Region "Get"
        ''' <summary>
        ''' Reads the item custom list whose number is oParams.ItemCategory and maps only the
        ''' current (first) row into a department. For example, ItemCategory = 2 reads custom list 2
        ''' and returns a department for its first record. It returns Nothing when the number is 0,
        ''' when the list has no rows, or when LoadRecordset rejects the row. Other failures are
        ''' rethrown wrapped.
        ''' </summary>
        Public Overrides Function GetDepartment(oParams As GEDepartmentParams) As GEDepartment
            Dim oReturn As New List(Of GEDepartment)

            Dim clTable As New RalleBex.Tables.CYMELIA.CustomList
            clTable._ConnectedDatabase = _ConnectedDatabase

            '* Get from DB
            Try
                '* Check list set up
                Dim iList As Integer = oParams.ItemCategory
                If iList = 0 Then
                    Return Nothing
                End If

                '* Get custom list
                Dim iItemCategory As Integer = oParams.ItemCategory
                If iItemCategory = 0 Then
                    Return Nothing
                End If
                Dim sCriteria As String = "WHERE CustomListID = " & iItemCategory
                ' GetRecords is asked for the item-type custom list with empty criteria. Only the
                ' row the recordset is positioned on is used, so when the list has several entries
                ' the result depends on the order the rows come back in.
                Dim rsList As Recordset = clTable.GetRecords(RalleBex.Tables.CYMELIA.ListTypes.Item, iList, "", False)
                ' EOF straight after opening means the list is empty, and the method returns
                ' Nothing rather than an empty department.
                If rsList.EOF Then
                    Return Nothing
                End If

                '* Create
                Dim clDepartment As New GEMYOB19Department
                If clDepartment.LoadRecordset(rsList) Then
                    Return clDepartment
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Throw New Exception("Unable to load Department", ex)
            End Try

        End Function

        ''' <summary>
        ''' Uses the same list source as GetDepartment but walks every row. It returns Nothing, not
        ''' an empty list, when the list number is 0 or the list has no rows. It throws when
        ''' GetRecords gives back Nothing. Otherwise it returns only the rows LoadRecordset
        ''' accepted, so the list can be empty if every row is rejected; callers must handle both
        ''' Nothing and an empty list.
        ''' </summary>
        Public Overrides Function GetDepartments(oParams As GEParams) As List(Of GEDepartment)
            Dim oReturn As New List(Of GEDepartment)

            Dim clTable As New RalleBex.Tables.CYMELIA.CustomList
            clTable._ConnectedDatabase = _ConnectedDatabase

            '* Get from DB
            Try
                '* Get custom list
                Dim iCategoryList As Integer = oParams.ItemCategory
                If iCategoryList = 0 Then
                    Return Nothing
                End If
                Dim rsList As Recordset = clTable.GetRecords(RalleBex.Tables.CYMELIA.ListTypes.Item, iCategoryList, "", False)
                If IsNothing(rsList) = False Then
                    If rsList.EOF Then
                        Return Nothing
                    End If
                    Do Until rsList.EOF
                        Dim clDepartment As New GEMYOB19Department
                        If clDepartment.LoadRecordset(rsList) Then
                            oReturn.Add(clDepartment)
                        End If
                        ' MoveNext sits outside the If, so a rejected row is skipped and the loop
                        ' still advances.
                        rsList.MoveNext()
                    Loop
                Else
                    ' This exception is caught by the Catch below and rethrown, so callers see
                    ' "Unable To load Departments" with this message as the inner exception.
                    Throw New Exception("Can't retrieve department list from MYOB, using list " & iCategoryList)
                End If

                Return oReturn

            Catch ex As Exception
                Throw New Exception("Unable To load Departments", ex)
            End Try

        End Function
#End Region

#End Region

        '****************************
        '* Item(s)
        '****************************
#Region "Item(s)"

#Region "Gets"
        ''' <summary>
        ''' Single-item fetch always throws NotImplementedException; GetItems is the read path here.
        ''' </summary>
        Public Overrides Function GetItem(oParams As GEItemParams) As GEItem
            Throw New NotImplementedException
        End Function
        ''' <summary>
        ''' Item.GetGenericItems does the selection. Unlike GetCustomers, any exception is swallowed
        ''' and Nothing is returned, and nothing is written to _LogErrors, so Nothing is the only
        ''' sign of failure.
        ''' </summary>
        Public Overrides Function GetItems(oParams As GEItemParams) As List(Of GEItem)
            Dim oReturn As List(Of GEItem)

            Dim clItems As New Item
            clItems._ConnectedDatabase = _ConnectedDatabase

            '* Get from DB
            Try
                Dim oItem As New GEMYOB19Item
                oReturn = clItems.GetGenericItems(oParams)
            Catch ex As Exception
                oReturn = Nothing
            End Try

            Return oReturn

        End Function
        ''' <summary>
        ''' Payments are not read from this system. An empty list is always returned, so callers can
        ''' iterate the result without a null check.
        ''' </summary>
        Public Overrides Function GetPayments(oParams As GEPaymentParams) As List(Of GEPayment)
            Return New List(Of GEPayment)
        End Function
#End Region

#Region "Price levels"
        ''' <summary>
        ''' Rebuilds the module-level modMYOBFunctions._PriceLevelMap, mapping PriceLevelID text to
        ''' Description. Because the field belongs to the module, replacing it affects every caller
        ''' of that module. Any exception, including a repeated PriceLevelID rejected by
        ''' Dictionary.Add, returns False and leaves the partly filled map in place.
        ''' </summary>
        Protected Overrides Function LoadPriceLevels(oParams As GEParams) As Boolean
            Try
                '* Get price levels from DB
                Dim clTable As New RalleBex.Tables.CYMELIA.PriceLevel With {._ConnectedDatabase = _ConnectedDatabase}
                Dim rsList As Recordset = clTable.GetSimpleRecords("", "", True)

                '* Build local map
                modMYOBFunctions._PriceLevelMap = New Dictionary(Of String, String)
                Do While Not rsList.EOF
                    modMYOBFunctions._PriceLevelMap.Add(rsList.Fields("PriceLevelID").Value.ToString, rsList.Fields("Description").Value.ToString)
                    rsList.MoveNext()
                    ' DoEvents keeps the UI message loop running during long reads, which also
                    ' means UI event handlers can run while this loop is part way through.
                    Application.DoEvents()
                Loop

                Return True

            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' No pricing-level setup is done for this system; the method always returns True.
        ''' </summary>
        Public Overrides Function setPricingLevels(oParams As GEParams) As Boolean
            Return True
        End Function
#End Region

#Region "Criteria"
        ''' <summary>
        ''' Each string is one SQL condition in the database's 'Y'/'N' flag style, and the caller
        ''' decides how to combine them. Surcharge items are those that are active, sold and not
        ''' inventoried.
        ''' </summary>
        Public Overrides Function GetSurchargeCriteria() As List(Of String)
            Try
                Return New List(Of String) From {"IsInactive = 'N'", "ItemIsSold = 'Y'", "ItemIsInventoried = 'N' "}
            Catch ex As Exception
                Return New List(Of String)
            End Try
        End Function
        ''' <summary>
        ''' Selects active, sold items that have an entry in the custom list column named after
        ''' iCategoryListID. For example, iCategoryListID = 3 produces "(CustomList3ID &gt; 0)" next
        ''' to the two flag conditions.
        ''' </summary>
        Public Overrides Function GetItemCriteria(iCategoryListID As Integer, iParentSkuFieldID As Integer, dLastSyncDate As Date?) As List(Of String)
            Try
                Dim sCriteria As New List(Of String) From {"IsInactive = 'N'", "ItemIsSold = 'Y'"}
                If iParentSkuFieldID > 0 Then
                    sCriteria.Add("(CustomList" & iCategoryListID.ToString & "ID > 0)")
                Else
                    sCriteria.Add("(CustomList" & iCategoryListID.ToString & "ID > 0)")
                End If
                Return sCriteria
            Catch ex As Exception
                Return New List(Of String)
            End Try
        End Function
        ''' <summary>
        ''' Returns a single condition keeping sales dated on or after dEarliestDate. The date is
        ''' formatted by clCommon.MYSQLDate and quoted, and the Date column name is bracketed
        ''' because DATE is a reserved word in SQL.
        ''' </summary>
        Public Overrides Function getAccountingSalesCriteria(dEarliestDate As Date) As List(Of String)
            Try
                Return New List(Of String) From {"[Date] >= '" & clCommon.MYSQLDate(dEarliestDate) & "'"}
            Catch ex As Exception
                Return New List(Of String)
            End Try
        End Function
#End Region

#Region "Puts"
        ''' <summary>
        ''' Writing items is not implemented and always throws NotImplementedException.
        ''' </summary>
        Public Overrides Function PutItem(ByVal NewItem As GEItem) As Boolean
            Throw New NotImplementedException
        End Function
#End Region

#Region "Other Item Functions"
        ''' <summary>
        ''' No photo is fetched and clItem is left unchanged. Returning True lets callers treat the
        ''' step as done.
        ''' </summary>
        Public Overrides Function getItemPhoto(ByRef clItem As GEItem) As Boolean
            ' NOT SUPPORTED BY MYOB
            Return True
        End Function
#End Region

#End Region

        '****************************
        '* Manufacturers
        '****************************
#Region "Manufacturer(s)"

#Region "Get"
        ''' <summary>
        ''' Works like GetDepartment but uses the custom list numbered by oParams.ItemManufacturer,
        ''' and also records the row's CustomListID. Only the first row is mapped. It returns
        ''' Nothing for list number 0, an empty list or a rejected row, and rethrows other failures
        ''' wrapped.
        ''' </summary>
        Public Overrides Function GetManufacturer(oParams As GEManufacturerParams) As GEManufacturer
            Dim oReturn As New List(Of GEManufacturer)

            Dim clTable As New RalleBex.Tables.CYMELIA.CustomList
            clTable._ConnectedDatabase = _ConnectedDatabase

            '* Get from DB
            Try
                '* Custom list
                Dim iItemManufacturer As Integer = oParams.ItemManufacturer
                If iItemManufacturer = 0 Then
                    Return Nothing
                End If
                Dim rsList As Recordset = clTable.GetRecords(RalleBex.Tables.CYMELIA.ListTypes.Item, iItemManufacturer, "", False)
                If rsList.EOF Then
                    Return Nothing
                End If

                '* Create
                Dim clManufacturer As New GEMYOB19Manufacturer
                If clManufacturer.LoadRecordset(rsList) Then
                    ' The raw field value is assigned after LoadRecordset, so this CustomListID
                    ' wins if LoadRecordset also set externalIdField. It lets the manufacturer be
                    ' matched back to its list entry.
                    clManufacturer.externalIdField = rsList.Fields("CustomListID").Value
                    Return clManufacturer
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Throw New Exception("Unable to load Manufacturer", ex)
            End Try

        End Function
        ''' <summary>
        ''' Returns every accepted row of the manufacturer custom list, each with externalIdField
        ''' set from CustomListID. It returns Nothing rather than an empty list when no list number
        ''' is set or the list has no rows. If GetRecords returns Nothing, reading EOF raises a
        ''' NullReferenceException, which surfaces wrapped as "Unable to load Manufacturers".
        ''' </summary>
        Public Overrides Function GetManufacturers(oParams As GEManufacturerParams) As List(Of GEManufacturer)

            Dim oReturn As New List(Of GEManufacturer)

            Dim clTable As New RalleBex.Tables.CYMELIA.CustomList
            clTable._ConnectedDatabase = _ConnectedDatabase

            '* Get from DB
            Try
                '* Get list id
                Dim dItemManufacturer As Integer = 0
                If IsNothing(oParams.ItemManufacturer) = False Then
                    dItemManufacturer = oParams.ItemManufacturer
                End If

                '* Check list set up
                If dItemManufacturer = 0 Then
                    Return Nothing
                End If

                '* Custom list
                Dim rsList As Recordset
                rsList = clTable.GetRecords(RalleBex.Tables.CYMELIA.ListTypes.Item, dItemManufacturer, "", False)
                If rsList.EOF Then
                    Return Nothing
                End If

                Do While Not rsList.EOF

                    Dim oManufacturer As New GEMYOB19Manufacturer

                    If oManufacturer.LoadRecordset(rsList) Then

                        oManufacturer.externalIdField = rsList.Fields("CustomListID").Value

                        oReturn.Add(oManufacturer)

                    End If

                    ' MoveNext runs whether or not the row was accepted, so a rejected row cannot
                    ' stall the loop.
                    rsList.MoveNext()

                Loop

                Return oReturn

            Catch ex As Exception
                Throw New Exception("Unable to load Manufacturers", ex)
            End Try
        End Function
#End Region
#End Region

        '****************************
        '* Tax codes
        '****************************
#Region "Tax Codes"

#Region "Get"
        ''' <summary>
        ''' Tax.GetGenericItems does the selection. Exceptions are swallowed and Nothing is returned
        ''' without logging, so callers must treat Nothing as a failed load.
        ''' </summary>
        Public Overrides Function GetTaxCodes(oParams As GETaxParams) As List(Of GETax)
            Dim oRecords As List(Of GETax)

            '* Get from DB
            Dim clTaxes As New Tax
            clTaxes._ConnectedDatabase = _ConnectedDatabase
            Try
                oRecords = clTaxes.GetGenericItems(oParams)
            Catch ex As Exception
                oRecords = Nothing
            End Try

            Return oRecords
        End Function
#End Region

#End Region

        '****************************
        '* Sale(s)
        '****************************
#Region "Sale(s)"

#Region "Gets"
        ''' <summary>
        ''' Single-sale fetch always throws NotImplementedException.
        ''' </summary>
        Public Overrides Function GetSale(oParams As GESaleParams) As GESale
            Throw New NotImplementedException
        End Function
        ''' <summary>
        ''' Reads sales through an ItemSale table object. Any exception gives Nothing, with no error
        ''' logged.
        ''' </summary>
        Public Overrides Function GetSales(oParams As GESaleParams) As List(Of GESale)
            Dim oReturn As List(Of GESale)

            Dim clSalesOrders As New ItemSale
            clSalesOrders._ConnectedDatabase = _ConnectedDatabase

            '* Get from DB
            Try
                oReturn = clSalesOrders.getGenericSales(oParams)
            Catch ex As Exception
                oReturn = Nothing
            End Try

            Return oReturn
        End Function
#End Region

#Region "Puts"
        ''' <summary>
        ''' Writes one website order as a sale. It chooses the sale and line table types from which
        ''' line lists are filled, fills missing header values from oParams, loads the header into
        ''' the line table, then loads each item line and adds the successful ones to the sale.
        ''' Store is called only when every line loaded. Problems are written to _LogErrors and
        ''' return False; exceptions raised in the body are also logged and turned into False.
        ''' </summary>
        Public Overrides Function PutSale(ByVal oWebsiteOrder As GESale, ByVal oParams As GESaleParams) As Boolean
            Dim clMYOBSale As RalleBex.Tables.CYMELIA.Sale = Nothing
            Dim clMYOBSaleLines As RalleBex.Tables.CYMELIA.SaleLine = Nothing

            Try
                '* Instantiate correct sale and saleline tables
                If IsNothing(oWebsiteOrder.service_list) = False AndAlso oWebsiteOrder.service_list.Count > 0 Then
                    ' Service tables are chosen when service lines exist; sale_type on the order
                    ' is overwritten to match the table chosen.
                    clMYOBSale = New ServiceSale
                    clMYOBSaleLines = New ServiceSaleLine("CYMELIA.ServiceSaleLines", "ServiceSaleLineID", "MYOB.Import_Service_Sales")
                    oWebsiteOrder.sale_type = GESaleType.ServiceSale
                End If
                ' This check comes after the service check, so an order that has both service and
                ' item lines ends up with the item tables and sale_type ItemSale.
                If IsNothing(oWebsiteOrder.item_list) = False AndAlso oWebsiteOrder.item_list.Count > 0 Then
                    clMYOBSale = New ItemSale
                    clMYOBSaleLines = New ItemSaleLine("MYOB.ItemSaleLines", "ItemSaleLineID", "MYOB.Import_Item_Sales")
                    oWebsiteOrder.sale_type = GESaleType.ItemSale
                End If
                ' Neither list has entries, so there is no sale type to use. A major error is
                ' logged and False is returned before the database is touched.
                If IsNothing(clMYOBSale) Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MajorError, "No sale lines detected, unable to determine sale type", "Order: " & oWebsiteOrder.document_number)
                    Return False
                End If
                clMYOBSale._ConnectedDatabase = _ConnectedDatabase

                '************************************************************************
                '* Update sale with new data from the params

                '* Determine the record to import
                With oWebsiteOrder

                    '* Valralia ref
                    If IsNothing(.external_id) Then
                        ' Builds a reference from oParams.Header plus the last seven characters of
                        ' six zeros followed by document_number. With Header "WEB" and
                        ' document_number "1234", "0000001234" becomes "0001234", giving
                        ' "WEB0001234". A number longer than seven digits loses its leading
                        ' digits, so "12345678" gives "2345678".
                        .external_id = oParams.Header & Right("000000" & .document_number, 7)
                    End If

                    '* If we are using accounting número then use
                    ' the PO number and blank the invoice number 
                    If oParams.InvoiceNumberSource = InvoiceNumberSources.Accounting Then
                        ' When invoice numbers come from the accounting side, an order without a
                        ' customer PO number is rejected with a minor error. Otherwise
                        ' document_number is cleared, so from here on the order is identified by
                        ' external_id.
                        If IsNothing(.cust_po_number) Then
                            _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to load order from generic record, no customer po number set and user accounting id set", "Order: " & .external_id)
                            Return False
                        End If
                        .document_number = Nothing
                    End If
                End With

                '* Customer po numbers are being used as old invoice numbers
                '* that have been replaced with our order numbers

                '* Default customer PO number
                With oWebsiteOrder
                    ' These defaults only fill values that are Nothing. An empty string already on
                    ' the order is kept as it is.
                    If IsNothing(.cust_po_number) Then
                        .cust_po_number = oParams.CustomerPONumber
                    End If
                End With

                '* Default JOB number
                With oWebsiteOrder
                    If IsNothing(.job_number) Then
                        .job_number = oParams.JobID
                    End If
                End With

                '************************************************************************
                '* Update sale with new data from the params

                '* Default bin
                For i As Integer = 0 To oWebsiteOrder.item_list.Count - 1
                    If IsNothing(oWebsiteOrder.item_list.Item(i).item_bin_location_name) Then


                    End If
                Next

                '* Force sale status
                oWebsiteOrder.sale_status = oParams.SaleStatus

                '* Set sales person
                If Not IsNothing(oParams.SalesPerson) Then
                    ' Salesperson fields are overwritten only when a salesperson was resolved,
                    ' normally by LoadSaleDefaults. A Nothing SalesPerson leaves the order's own
                    ' values untouched.
                    With oWebsiteOrder
                        .salesperson_id = oParams.SalesPerson.ID
                        .salesperson_first_name = oParams.SalesPerson.FirstName
                        .salesperson_last_name = oParams.SalesPerson.LastName
                    End With
                End If

                '* Set the ship via
                If oParams.ShipVia <> "" And oParams.ShipVia <> "-1" Then
                    ' An empty string and "-1" both mean no ship-via override. Because VB compares
                    ' a Nothing string as equal to "", a Nothing ShipVia is skipped too.
                    With oWebsiteOrder
                        .shipping_method_name = oParams.ShipVia
                    End With
                End If


                '************************************************************************
                '* Save the order into MYOB

                Dim bOrderHasErrors As Boolean = False

                '* Write sale to MYOB
                clMYOBSaleLines._ConnectedDatabase = _ConnectedDatabase

                '* Sale
                Dim sDocNumber As String = oWebsiteOrder.document_number
                ' sDocNumber is only used to label errors. It falls back to external_id when
                ' accounting numbering cleared document_number above.
                If IsNothing(sDocNumber) Then
                    sDocNumber = oWebsiteOrder.external_id
                End If
                ' LoadFromGESale receives the whole order, this system and the shared _LogErrors,
                ' so header problems go straight into this instance's log. A False result stops
                ' the save with one more minor error.
                If clMYOBSaleLines.LoadFromGESale(oWebsiteOrder,
                                                  Me,
                                                  oParams,
                                                  _LogErrors) Then

                    '* Order lines
                    oWebsiteOrder.item_list = ReorderLines(oWebsiteOrder.item_list, oParams.ReorderInvoiceLines)

                    '* Items
                    For Each item As GESaleItem In oWebsiteOrder.item_list

                        '* Write item sale line
                        If clMYOBSaleLines.LoadFromGESaleItem(item,
                                                             Me,
                                                             oParams) Then
                            ' Only lines that loaded are added. A new line object is created for
                            ' each following item, so the instance passed here is not reloaded by
                            ' this loop.
                            clMYOBSale.AddLine(clMYOBSaleLines)

                        Else
                            '* Copy errors
                            If Not IsNothing(clMYOBSaleLines.__LogErrors.LogEntries) Then
                                For Each clError As ErrorLogEntry In clMYOBSaleLines.__LogErrors.LogEntries
                                    ' Each line error's IDNumber is prefixed with the order label,
                                    ' for example "Order: WEB0001234, " in front of the original
                                    ' ID, before being appended to this instance's log.
                                    clError.IDNumber = "Order: " & sDocNumber & ", " & clError.IDNumber
                                    clCommon.AddToArray(Of ErrorLogEntry)(_LogErrors.LogEntries, clError)
                                Next
                            End If
                            ' One failed line marks the whole order as failed, but the loop keeps
                            ' going so every line's errors are collected before the save is
                            ' skipped.
                            bOrderHasErrors = True
                        End If

                        '* Set up next loop
                        Select Case oWebsiteOrder.sale_type
                            ' A fresh line object of the same kind as sale_type replaces the one
                            ' just used, and the next item is loaded into it.
                            Case GESaleType.ItemSale
                                clMYOBSaleLines = New RalleBex.Tables.CYMELIA.ItemSaleLine("MYOB.ItemSaleLines", "SaleID", "Myob.Import_Item_Sales")
                            Case GESaleType.ServiceSale
                                clMYOBSaleLines = New RalleBex.Tables.CYMELIA.ServiceSaleLine("CYMELIA.ServiceSaleLines", "SaleID", "Myob.Import_Service_Sales")
                        End Select
                        ' A newly created line object has no connection until it is assigned here.
                        clMYOBSaleLines._ConnectedDatabase = _ConnectedDatabase
                    Next

                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to load order from generic record", "Order: " & sDocNumber)
                    Return False
                End If


                '************************************************************************
                '* Check if sale has any errors 
                '*  - do not save

                If bOrderHasErrors Then
                    ' Store is never called when any line failed, so a sale with only some of its
                    ' lines is not written by this method.
                    Return False

                Else
                    '* Save head

                    If Not clMYOBSale.Store(True, "", False) Then
                        ' When Store fails, the log message is taken from the first entry of the
                        ' ADO connection's Errors collection.
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, _ConnectedDatabase._Connection.Errors(0).Description, "Order: " & sDocNumber)
                        Return False

                    Else
                        '* OK
                        Return True
                    End If
                End If

            Catch ex As Exception
                ' The exception is logged with the order label. The label can be "Order: "
                ' followed by nothing when document_number was cleared earlier.
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Error saving sale to MYOB", "Order: " & oWebsiteOrder.document_number)
                Return False
            End Try

        End Function
#End Region

#End Region

        '****************************
        '* Orders
        '****************************
#Region "Orders"

#Region "Get defaults"
        ''' <summary>
        ''' Runs the base defaults first, then overlays values from the MYOB19 options onto oParams
        ''' and the sale, both passed ByRef. Salesperson, ship via and delivery status are resolved
        ''' through the lookups below, which may query and cache card data. Any exception returns
        ''' False, possibly after some fields have already been set.
        ''' </summary>
        Public Overrides Function LoadSaleDefaults(ByRef clWebsiteSale As GESale, ByRef oParams As GESaleParams, clValraliaOptions As RegOptions.clsApplicationOptions) As Boolean
            Try
                '* Defaults from base
                MyBase.LoadSaleDefaults(clWebsiteSale, oParams, clValraliaOptions)

                '* Extrapolation defaults
                Dim sAppDatapath As String = PROFILE & "\"

                oParams.CouponItem = clValraliaOptions.Accounting.MYOB19.Sales.coupon_item
                oParams.FreightAsItem = clValraliaOptions.Accounting.MYOB19.Sales.freight_as_item
                oParams.FreightItem = clValraliaOptions.Accounting.MYOB19.Sales.freight_item
                ' DefaultTaxCode and CustomerTaxCode both come from the customer tax code option.
                ' LoadTaxRates uses DefaultTaxCode to decide which tax row comes first.
                oParams.DefaultTaxCode = clValraliaOptions.Accounting.MYOB19.Customers.cust_taxcode
                oParams.CustomerTaxCode = clValraliaOptions.Accounting.MYOB19.Customers.cust_taxcode
                oParams.ReorderInvoiceLines = clValraliaOptions.Accounting.MYOB19.Sales.reorder_invoice_lines
                oParams.JobID = clValraliaOptions.Accounting.MYOB19.Sales.job_id

                '* Sales person
                Dim clSales As GEAccountingSystem.SalesPerson = getSalesperson(clValraliaOptions.Accounting.MYOB19.Sales.salesperson, clWebsiteSale.customer_entity)
                ' A salesperson option of "U" takes the salesperson from the customer's card; any
                ' other value is looked up as an employee CardRecordID. If nothing resolves, this
                ' is Nothing and PutSale leaves the salesperson unset.
                oParams.SalesPerson = clSales

                '* Shipping methods
                Dim sShipVia As String = getShipVia(clValraliaOptions.Accounting.MYOB19.Sales.ship_via, clWebsiteSale.customer_entity, oParams)
                ' Resolved here and applied later by PutSale. An empty result means PutSale does
                ' not change shipping_method_name.
                oParams.ShipVia = sShipVia

                '* Print delivery status
                clWebsiteSale.printing_status = getDeliveryStatus(clValraliaOptions.Accounting.MYOB19.Sales.invoice_invoice_delivery, clWebsiteSale.customer_entity, oParams)

                '* Job ID
                If IsNothing(clWebsiteSale.job_number) Then
                    ' Nothing is turned into "" so the Trim below cannot fail.
                    clWebsiteSale.job_number = ""
                End If
                ' A job number already on the order wins. The job_id option fills it only when it
                ' is blank or whitespace, for example "  " becomes the option value.
                If clWebsiteSale.job_number.Trim.Length = 0 Then
                    clWebsiteSale.job_number = clValraliaOptions.Accounting.MYOB19.Sales.job_id
                End If

                '* Category
                clWebsiteSale.category_name = clValraliaOptions.Accounting.MYOB19.Sales.category_text

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Rebuilds _TaxCodeList, mapping each GST tax code to its percentage rate. The union tags
        ''' the default code '0' and every other code '1', then sorts by that tag and by TaxCode
        ''' descending. With default "B" and codes "A", "B" and "C", rows arrive as B, C, A. It
        ''' returns False when there is no connection or on any error.
        ''' </summary>
        Protected Overrides Function LoadTaxRates(oParams As GESaleParams) As Boolean
            Try
                If IsNothing(_ConnectedDatabase) = False Then

                    '* Get default tax code
                    Dim sDefaultTaxCode As String = "S"
                    If IsNothing(oParams.DefaultTaxCode) = False Then
                        sDefaultTaxCode = oParams.DefaultTaxCode
                    End If

                    '* Get tax codes 
                    Dim rsList As Recordset = _ConnectedDatabase.GetRecordset("SELECT * FROM " & _
                    " (SELECT TaxCodes.*, '0' AS IsDefault FROM MYOB.TaxCodes AS TaxCodes " & _
                    "WHERE TaxCodeTypeID = 'GST' AND TaxCode = '" & sDefaultTaxCode.Replace("'", "''") & "' " & _
                    " UNION " & _
                    "SELECT TaxCodes.*, '1' AS IsDefault FROM MYOB.TaxCodes AS TaxCodes " & _
                    "WHERE TaxCodeTypeID = 'GST' AND TaxCode <> '" & sDefaultTaxCode.Replace("'", "''") & "') AS TaxCodes " & _
                    "ORDER BY IsDefault, TaxCode DESC;", "")

                    '* Build local array
                    _TaxCodeList = New Dictionary(Of String, Double)
                    Do While rsList.EOF = False
                        ' Field values are converted implicitly to the String key and Double rate.
                        ' A conversion failure ends the loop through the Catch and returns False
                        ' with a partial list.
                        _TaxCodeList.Add(rsList.Fields("TaxCode").Value, rsList.Fields("TaxPercentageRate").Value)
                        rsList.MoveNext()
                        Application.DoEvents()
                    Loop

                    Return True

                Else
                    Return False
                End If

            Catch ex As Exception
                Return False
            End Try
        End Function
#End Region

#Region "Salespeople"
        ''' <summary>
        ''' sSalesPersonID is either an employee CardRecordID key or "U", meaning the salesperson on
        ''' the customer's card. It returns Nothing when the ID is unknown, the customer has no
        ''' card, the card's salesperson is not an employee, or the lists cannot load. An exception
        ''' instead returns a new, empty SalesPerson, not Nothing.
        ''' </summary>
        Public Overrides Function getSalesperson(sSalesPersonID As String, clCustomerEntity As GECustomerEntity) As GEAccountingSystem.SalesPerson
            Dim clReturn As New GEAccountingSystem.SalesPerson

            '* Load list if needed
            If IsNothing(_SalesPersonIDList) Then
                ' The employee list is loaded only once. If loading throws before the dictionary
                ' is created, the field stays Nothing and the check below returns Nothing.
                LoadSalesPersonIDList()
            End If
            If IsNothing(_SalesPersonIDList) Then
                Return Nothing
            End If

            Try

                '* Implicit
                If True = _SalesPersonIDList.ContainsKey(sSalesPersonID) Then
                    Return _SalesPersonIDList.Item(sSalesPersonID)

                ElseIf True = (sSalesPersonID = "U") Then

                    '* Check card loaded and card of customer entity loaded and contains salesperson id
                    If IsNothing(_CardIDList) Then
                        If LoadCardList() = False Then
                            Return Nothing
                        End If
                    End If
                    If _CardIDList.ContainsKey(clCustomerEntity.entity_number) = True Then

                        '* Check salesperson id is on simple sales person list list
                        If _SalesPersonIDList.ContainsKey(_CardIDList(clCustomerEntity.entity_number).sales_person_id) = True Then
                            Return _SalesPersonIDList(_CardIDList(clCustomerEntity.entity_number).sales_person_id)
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If

                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Return clReturn
            End Try

        End Function
        ''' <summary>
        ''' Replaces _SalesPersonIDList with every employee, keyed by CardRecordID text. The
        ''' dictionary is created before the recordset is checked, so a Nothing recordset leaves an
        ''' empty list and returns False. getSalesperson then never reloads, because the field is no
        ''' longer Nothing.
        ''' </summary>
        Protected Overrides Function LoadSalesPersonIDList() As Boolean
            Try

                '* retreive user list
                Dim sSQL As String

                sSQL = "SELECT CardRecordID, Lastname, Firstname FROM MYOB.Employees "
                Dim oRecordSet As Recordset = _ConnectedDatabase.GetRecordset(sSQL, "")

                '* Create simple list
                _SalesPersonIDList = New Dictionary(Of String, SalesPerson)
                If IsNothing(oRecordSet) = False Then

                    Do Until oRecordSet.EOF

                        '* Create entry in  SalesPerson list class with
                        Dim clSalesPerson As New SalesPerson
                        clSalesPerson.ID = oRecordSet.Fields("CardRecordID").Value.ToString
                        clSalesPerson.LastName = oRecordSet.Fields("Lastname").Value.ToString
                        clSalesPerson.FirstName = oRecordSet.Fields("Firstname").Value.ToString

                        '* Add to list of salesperson id and salesperson pairs
                        _SalesPersonIDList.Add(oRecordSet.Fields("CardRecordID").Value, clSalesPerson)
                        oRecordSet.MoveNext()
                        Application.DoEvents()
                    Loop

                Else
                    Return False
                End If

                Return True

            Catch ex As Exception
                Return False
            End Try
        End Function
#End Region

#Region "Ship Via"
        ''' <summary>
        ''' "U" looks up the customer's card ShippingMethodID and then that method's name. "*None"
        ''' gives "". Any other value is returned unchanged as a method name. Both lookup
        ''' collections are loaded once and kept. The card internal ID is computed before the Try,
        ''' so an exception there reaches the caller.
        ''' </summary>
        Public Overrides Function getShipVia(sShipVia As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String
            Dim iCustomerInternalID As String = getAccountingCardInternalID(clCustomerEntity, False, oParams)

            Try
                If sShipVia = "U" Then

                    '* Load shipping method IDs of customers cards if needed
                    If nvcExistingMYOBCustomerShipping Is Nothing Then
                        Dim sSQL As String = "SELECT CardRecordID, ShippingMethodID FROM MYOB.Customers ORDER BY CardRecordID"
                        Dim rsList As Recordset = _ConnectedDatabase.GetRecordset(sSQL, "")
                        Dim nvcLoaded As New System.Collections.Specialized.NameValueCollection
                        Do Until rsList.EOF
                            ' Keys carry a "C" prefix on the card record ID, so card 42 is stored
                            ' as "C42". A NameValueCollection keeps repeated keys, and only the
                            ' first value is used below.
                            nvcLoaded.Add("C" & rsList.Fields("CardRecordID").Value.ToString, rsList.Fields("ShippingMethodID").Value.ToString)
                            Application.DoEvents()
                            rsList.MoveNext()
                        Loop
                        rsList.Close()
                        nvcExistingMYOBCustomerShipping = nvcLoaded
                    End If

                    '* Check customer is on list
                    If Not nvcExistingMYOBCustomerShipping.GetValues("C" & iCustomerInternalID) Is Nothing Then
                        ' The stored text is converted with CInt. A value of 0 or less means the
                        ' card has no shipping method, which gives "".
                        Dim iShippingMethodID As Integer = CInt(nvcExistingMYOBCustomerShipping.GetValues("C" & iCustomerInternalID)(0))
                        If iShippingMethodID > 0 Then

                            '* Get shipping method name from id
                            If nvcShippingMethods Is Nothing Then
                                Dim sSQL As String = "SELECT * FROM MYOB.ShippingMethods ORDER BY ShippingMethodID"
                                Dim rsList As Recordset = _ConnectedDatabase.GetRecordset(sSQL, "")
                                Dim nvcLoaded As New System.Collections.Specialized.NameValueCollection
                                Do Until rsList.EOF
                                    ' Method names are keyed with an "SM" prefix, so method 3
                                    ' becomes "SM3", matching the lookup below.
                                    nvcLoaded.Add("SM" & rsList.Fields("ShippingMethodID").Value.ToString, rsList.Fields("ShippingMethod").Value.ToString)
                                    Application.DoEvents()
                                    rsList.MoveNext()
                                Loop
                                rsList.Close()
                                nvcShippingMethods = nvcLoaded
                            End If

                            ' A method ID with no matching row gives "" rather than an error.
                            If Not nvcShippingMethods.GetValues("SM" & iShippingMethodID) Is Nothing Then
                                Return nvcShippingMethods.GetValues("SM" & iShippingMethodID)(0)
                            Else
                                Return ""
                            End If
                        Else
                            Return ""
                        End If
                    Else
                        Return ""
                    End If
                End If

                ' Every value other than "U" is used literally, except "*None", which means no
                ' shipping method.
                If sShipVia = "*None" Then
                    Return ""
                Else
                    Return sShipVia
                End If
            Catch ex As Exception
                Return ""
            End Try
        End Function
#End Region

#Region "Delivery Methods"
        ''' <summary>
        ''' "U" returns printing_status from the customer's card in the cached _CardIDList, keyed by
        ''' entity_number; any other value is returned unchanged. A customer missing from the list
        ''' throws inside the Try and gives "". A card list that fails to load gives Nothing
        ''' instead.
        ''' </summary>
        Public Overrides Function getDeliveryStatus(sValue As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String
            Dim iCustomerInternalID As String = getAccountingCardInternalID(clCustomerEntity, False, oParams)

            Try
                '* Get card list
                If sValue = "U" Then

                    '* Load shipping method IDs of customers cards if needed
                    If _CardIDList Is Nothing Then
                        If LoadCardList() = False Then
                            Return Nothing
                        End If
                    End If
                    Return _CardIDList(clCustomerEntity.entity_number).printing_status
                Else
                    Return sValue
                End If
            Catch ex As Exception
                Return ""
            End Try
        End Function
#End Region

#Region "Card helpers"
        '---------------------------------------------------------------------------------------------
        ' Desc: this function load the internal id and externa id of the customer in the db
        ' to the corresponding list
        ' 2. Email list: <email as string, generic customer class>
        '---------------------------------------------------------------------------------------------

        Protected Overrides Function LoadCardList(Optional sCriteria As List(Of String) = Nothing) As Boolean
            ' Runs two queries: every customer card ordered by CardIdentification, and every
            ' non-empty email at Location = 1. It first maps card record ID to a trimmed,
            ' lower-cased email, keeping the first email per card. It then rebuilds _CardIDList,
            ' keyed by CardIdentification, and _CardEmailList, keyed by email. It returns False
            ' when the customer recordset is Nothing or on any error.
            Try
                '* retreive card list
                Dim sSQL As String

                sSQL = "SELECT C.CardRecordID, CardIdentification, SalespersonID, ShippingMethodID, InvoiceDeliveryID " & _
                 " FROM MYOB.Customers AS C" & _
                " ORDER BY CardIdentification"

                Dim oCustomerResults As Recordset = _ConnectedDatabase.GetRecordset(sSQL, "")

                sSQL = "SELECT A.CardRecordID, A.Email " & _
               " FROM MYOB.Address AS A" & _
               " WHERE A.Location = 1 AND A.Email <> ''" & _
                " ORDER BY CardRecordID"

                Dim oCardEmailResult As Recordset = _ConnectedDatabase.GetRecordset(sSQL, "")

                '* Hash of card id and their emails
                '* there should be only one entry for each data id in this table
                Dim clCardEmailList As New Dictionary(Of Integer, String)
                If IsNothing(oCardEmailResult) = False Then
                    Do Until oCardEmailResult.EOF
                        '* Don't add id if it already exists in the list but also get rid of
                        '* significant white space and make lowercase

                        '* Don't add if ID already exists OR
                        '* Email does not exist

                        If clCardEmailList.ContainsKey(Val(oCardEmailResult.Fields("CardRecordID").Value)) = False And _
                        IsNothing(oCardEmailResult.Fields("Email").Value) = False Then

                            clCardEmailList.Add(oCardEmailResult.Fields("CardRecordID").Value, oCardEmailResult.Fields("Email").Value.ToString.Trim.ToLower)
                        End If
                        oCardEmailResult.MoveNext()
                        Application.DoEvents()
                    Loop
                End If

                ' Both caches are replaced before the customer loop, so an earlier cache is
                ' discarded even if this load then fails part way.
                _CardIDList = New Dictionary(Of String, GECustomerEntity)
                _CardEmailList = New Dictionary(Of String, GECustomerEntity)
                If IsNothing(oCustomerResults) = False Then

                    Do Until oCustomerResults.EOF
                        Dim clCustomerEntity As New GECustomerEntity
                        clCustomerEntity.entity_number = oCustomerResults.Fields("CardIdentification").Value.ToString
                        clCustomerEntity.internal_id = oCustomerResults.Fields("CardRecordID").Value.ToString

                        clCustomerEntity.shipping_method_id = oCustomerResults.Fields("ShippingMethodID").Value
                        clCustomerEntity.sales_person_id = oCustomerResults.Fields("SalesPersonID").Value
                        clCustomerEntity.printing_status = oCustomerResults.Fields("InvoiceDeliveryID").Value

                        ' The comparison is upper-cased, so cards identified as "*None" in any
                        ' letter case stay out of the ID list but can still be added to the email
                        ' list below.
                        If oCustomerResults.Fields("CardIdentification").Value.ToString.ToUpper <> "*NONE" Then
                            _CardIDList.Add(oCustomerResults.Fields("CardIdentification").Value, clCustomerEntity)
                        End If

                        '* Add entry to email search
                        If clCardEmailList.ContainsKey(CInt(clCustomerEntity.internal_id)) AndAlso _
                            _CardEmailList.ContainsKey(clCardEmailList(CInt(clCustomerEntity.internal_id))) = False Then
                            _CardEmailList.Add(clCardEmailList(CInt(clCustomerEntity.internal_id)), clCustomerEntity)
                        End If

                        oCustomerResults.MoveNext()
                        Application.DoEvents()
                    Loop
                Else
                    Return False
                End If

                Return True

            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Fetches one card by CardIdentification, escaped with clCommon.MakeSKUSafe. The
        ''' recordset's current row is read without an EOF check, so when nothing matches, the field
        ''' access throws and the Catch returns Nothing. When several rows match, the first in
        ''' CardIdentification order is used.
        ''' </summary>
        Protected Overrides Function LoadSingleCard(sCardIdentification As String) As GECustomerEntity
            Try
                '* retreive card list
                Dim sSQL As String

                sSQL = "SELECT CardRecordID, CardIdentification, SalespersonID, ShippingMethodID, InvoiceDeliveryID " & _
                        " FROM MYOB.Customers" & _
                        " WHERE CardIdentification = '" & clCommon.MakeSKUSafe(sCardIdentification) & "'" & _
                         " ORDER BY CardIdentification"
                Dim oRecordSet As Recordset = _ConnectedDatabase.GetRecordset(sSQL, "")

                If IsNothing(oRecordSet) = False Then
                    Dim clRecord As New GECustomerEntity

                    '* Create entry in card list class
                    clRecord.entity_number = oRecordSet.Fields("CardIdentification").Value.ToString
                    clRecord.internal_id = oRecordSet.Fields("CardRecordID").Value.ToString
                    clRecord.shipping_method_id = oRecordSet.Fields("ShippingMethodID").Value
                    clRecord.sales_person_id = oRecordSet.Fields("SalesPersonID").Value
                    clRecord.printing_status = oRecordSet.Fields("InvoiceDeliveryID").Value

                    Return clRecord
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Finds a card through any of its addresses with this email, since there is no Location
        ''' filter, unlike LoadCardList. The match is made on the email text after MakeSKUSafe, with
        ''' no trimming or lower-casing. No match throws on field access and returns Nothing;
        ''' several matches use the first by CardIdentification.
        ''' </summary>
        Protected Overrides Function LoadSingleCardByEmail(sEmail As String) As GECustomerEntity
            Try
                '* retreive card list
                Dim sSQL As String

                sSQL = "SELECT Cust.CardRecordID, CardIdentification, SalespersonID, ShippingMethodID, InvoiceDeliveryID " & _
                        " FROM MYOB.Customers AS Cust " & _
                        " JOIN MYOB.Address AS Addr ON Addr.CardRecordID = Cust.CardRecordID " & _
                        " WHERE Addr.Email = '" & clCommon.MakeSKUSafe(sEmail) & "'" & _
                         " ORDER BY CardIdentification"
                Dim oRecordSet As Recordset = _ConnectedDatabase.GetRecordset(sSQL, "")

                If IsNothing(oRecordSet) = False Then
                    Dim clRecord As New GECustomerEntity

                    '* Create entry in card list class
                    clRecord.entity_number = oRecordSet.Fields("CardIdentification").Value.ToString
                    clRecord.internal_id = oRecordSet.Fields("CardRecordID").Value.ToString
                    clRecord.shipping_method_id = oRecordSet.Fields("ShippingMethodID").Value
                    clRecord.sales_person_id = oRecordSet.Fields("SalesPersonID").Value
                    clRecord.printing_status = oRecordSet.Fields("InvoiceDeliveryID").Value

                    Return clRecord
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Calls CustomerCard.setCardID and returns True only when it succeeds. On failure it
        ''' copies errors from the card's log if there is one, otherwise from the connection's log,
        ''' and returns False. It throws when no log has entries. Every exception, including its
        ''' own, is rethrown wrapped as "Unhandled Error: Unable to update Card ID".
        ''' </summary>
        Public Overrides Function setCardExternalID(ByVal sInternalID As String, ByVal sExternalID As String) As Boolean
            Try
                If IsNothing(_ConnectedDatabase) Then
                    Throw New Exception("Unable to Update Card ID, no DB Connection set")
                End If
                Dim clTable As New CustomerCard
                clTable._ConnectedDatabase = _ConnectedDatabase

                If Not clTable.setCardID(sInternalID, sExternalID) Then

                    ' The card's own log is preferred; the connection's log is used only when the
                    ' card has no log object at all.
                    If Not IsNothing(clTable.__LogErrors) Then
                        If Not IsNothing(clTable.__LogErrors.LogEntries) Then
                            '* Copy errors
                            For Each clError As ErrorLogEntry In clTable.__LogErrors.LogEntries
                                clCommon.AddToArray(Of ErrorLogEntry)(_LogErrors.LogEntries, clError)
                            Next
                        Else
                            ' This throw is caught by the Catch below and rethrown wrapped, so the
                            ' caller receives the outer message with this one inside.
                            Throw New Exception("Unable to Update Card ID")
                        End If

                    Else
                        '* Just log AR error
                        If IsNothing(_ConnectedDatabase._LogErrors) Then
                            Throw New Exception("Unable to Update Card ID")

                        ElseIf Not IsNothing(_ConnectedDatabase._LogErrors.LogEntries) Then
                            '* Copy errors
                            For Each clError As ErrorLogEntry In _ConnectedDatabase._LogErrors.LogEntries
                                clCommon.AddToArray(Of ErrorLogEntry)(_LogErrors.LogEntries, clError)
                            Next
                        Else
                            Throw New Exception("Unable to Update Card ID")
                        End If
                    End If
                    Return False
                End If

            Catch ex As Exception
                Throw New Exception("Unhandled Error: Unable to update Card ID", ex)
            End Try

            Return True

        End Function
#End Region

#End Region

    End Class

End Namespace
