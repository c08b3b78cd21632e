' Adapts NetSuite's web services to the GEAccountingSystem contract. Each reader creates a
' NetSuite table helper, gives it the connection held by _ConnectedDatabase, runs a search or list
' read, and maps the returned records onto GE entities. The single-record getters call their list
' reader and take its first result, and the card lookups all go through GetCustomers, so every
' customer lookup reads the whole customer list. Errors inside the readers are caught and come
' back as Nothing, False or "" instead of being thrown, while the write members throw
' NotImplementedException. _ConnectedDatabase must be set before any reader runs; otherwise the
' access throws and is caught like any other failure.
Imports USD.NetSuite
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports RalleBex.Tables.NetsuiteTables
Namespace Tables.GenericEntites.Netsuite
Partial Public Class NetsuiteAccountingSystem
    Inherits GEAccountingSystem
    Protected clDepartments As List(Of GEDepartment)
    Protected clTaxCodes As List(Of GETax)


    ''' <summary>
    ''' Identifies this system to the base class by its display name, its AccountingSystemType value
    ''' and its logo resource.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        MyBase._AccountingName = "Netsuite"
        MyBase._AccountingSystemID = AccountingSystemType.Netsuite
        MyBase._Logo = My.Resources.Resources.accounting_netsuite
    End Sub

    ''' <summary>
    ''' Reads website-category custom records that are active and have the custom boolean field
    ''' custrecord_wc_modified set to True, for the category id in oParams.ItemCategory, and maps
    ''' each one to a GEDepartment. An empty search gives an empty list. Nothing comes back when the
    ''' helper returns Nothing or any step throws.
    ''' </summary>
    Public Overrides Function GetDepartments(oParams As GEParams) As List(Of GEDepartment)
        Try
            Dim clWebsiteCategories As New List(Of GEDepartment)
            Dim clCustomRecords As List(Of com.netsuite.webservices.CustomRecord)
            Dim itmType As New RalleBex.Tables.NetsuiteTables.NetsuiteWebsiteCategory
            Dim siWebStoreOnly As com.netsuite.webservices.SearchBooleanCustomField

            ' The helper searches over this connection, so the connection must be set before
            ' getWebsiteCategoryItems is called.
            itmType._NetSuiteConnection = (Me._ConnectedDatabase)._NetsuiteConnection
            Dim crCustomRecordSearch As New com.netsuite.webservices.CustomRecordSearchBasic
            crCustomRecordSearch.isInactive = New com.netsuite.webservices.SearchBooleanField
            ' Each searchValueSpecified flag must be True, or the SOAP serializer leaves the value
            ' out and the filter is never sent.
            crCustomRecordSearch.isInactive.searchValue = False
            crCustomRecordSearch.isInactive.searchValueSpecified = True
            siWebStoreOnly = New com.netsuite.webservices.SearchBooleanCustomField
            siWebStoreOnly.scriptId = "custrecord_wc_modified"
            siWebStoreOnly.searchValueSpecified = True
            siWebStoreOnly.searchValue = True

            crCustomRecordSearch.customFieldList = {siWebStoreOnly}
            ' The category id goes to the helper's own field rather than into the search object.
            itmType.custrecord_wc_internal_id = oParams.ItemCategory
            clCustomRecords = itmType.getWebsiteCategoryItems(crCustomRecordSearch, False)

            If IsNothing(clCustomRecords) = False Then
                For Each clSearchItem In clCustomRecords
                    Dim oCategory = New GEDepartment
                    oCategory.internalIdField = clSearchItem.internalId
                    oCategory.externalIdField = clSearchItem.externalId
                    oCategory.displayNameField = clSearchItem.name
                    oCategory.modifiedDateField = clSearchItem.lastModified
                    oCategory.createdDateField = clSearchItem.created
                    ' NetSuite stores inactivity, so active is its negation: isInactive False
                    ' gives isActiveField True.
                    oCategory.isActiveField = (clSearchItem.isInactive = False)
                    clWebsiteCategories.Add(oCategory)
                Next

                Return clWebsiteCategories
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Always empty, and dEarliestDate is not turned into any criterion.
    ''' </summary>
    Public Overrides Function getAccountingSalesCriteria(dEarliestDate As Date) As List(Of String)
        Dim clCriteriaList As New List(Of String)
        Return clCriteriaList
    End Function

    ''' <summary>
    ''' Always returns an empty list and never Nothing, so callers see no payments rather than a
    ''' failure.
    ''' </summary>
    Public Overrides Function GetPayments(oParams As GEPaymentParams) As List(Of GEPayment)
        Return New List(Of GEPayment)
    End Function

    ''' <summary>
    ''' Reads the sales tax items through NetsuiteSalesTaxCode and maps each one to a GETax, with
    ''' itemId as tax_name and rate as tax_percentage_rate. Nothing comes back when the helper
    ''' returns Nothing or any step throws.
    ''' </summary>
    Public Overrides Function GetTaxCodes(oParams As GETaxParams) As List(Of GETax)
        Try
            Dim clTaxes As New List(Of GETax)
            Dim clSearchResults As New List(Of com.netsuite.webservices.SalesTaxItem)
            Dim clSalesTaxItem As New NetsuiteSalesTaxCode
            clSalesTaxItem._NetSuiteConnection = Me._ConnectedDatabase._NetsuiteConnection

            Dim stSalesTaxSearch As New com.netsuite.webservices.TaxGroupSearchBasic
            stSalesTaxSearch.isInactive = New com.netsuite.webservices.SearchBooleanField
            stSalesTaxSearch.isInactive.searchValue = False
            stSalesTaxSearch.isInactive.searchValueSpecified = True

            clSearchResults = clSalesTaxItem.getItems({}, True)

            If IsNothing(clSearchResults) = False Then
                For Each clSearchItem In clSearchResults
                    Dim oTax = New GETax
                    oTax.internalIdField = clSearchItem.internalId
                    oTax.externalIdField = clSearchItem.externalId
                    oTax.tax_name = clSearchItem.itemId
                    ' A rate that cannot be converted to Double throws here, and the catch turns
                    ' the whole read into Nothing rather than skipping that one item.
                    oTax.tax_percentage_rate = New Nullable(Of Double)(CType(clSearchItem.rate, Double))
                    clTaxes.Add(oTax)
                Next

                Return clTaxes
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the saved transaction search whose id is oParams.SearchID and returns the helper's
    ''' sales list unchanged, so the saved search's own filters decide which sales come back.
    ''' </summary>
    Public Overrides Function GetSales(oParams As GESaleParams) As List(Of GESale)
        Try
            Dim NetSuiteSale As New Tables.NetsuiteTables.NetsuiteSale
            NetSuiteSale._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection

            Dim clSavedSearch As New com.netsuite.webservices.TransactionSearchAdvanced
            ' Any exception, including one raised while reading oParams.SearchID.Value, ends in
            ' the catch and returns Nothing.
            clSavedSearch.savedSearchId = oParams.SearchID.Value

            Return NetSuiteSale.getSalesFromSavedSearch(clSavedSearch)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills _TaxCodeList with each sales tax item's display name and rate. Returns False when
    ''' _ConnectedDatabase is Nothing or anything throws, and True otherwise.
    ''' </summary>
    Protected Overrides Function LoadTaxRates(oParams As GESaleParams) As Boolean
        Try
            If IsNothing(_ConnectedDatabase) = False Then
                If IsNothing(oParams.DefaultTaxCode) = False Then
                    Dim strDefaultTaxCodeID = oParams.DefaultTaxCode
                End If

                Dim taxResults As New List(Of GETax)
                Dim clSearchResults As New List(Of com.netsuite.webservices.SalesTaxItem)
                Dim itmSalesTaxCode As New RalleBex.Tables.NetsuiteTables.NetsuiteSalesTaxCode

                itmSalesTaxCode._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection
                Dim stSalesTaxSearch As New com.netsuite.webservices.TaxGroupSearchBasic
                stSalesTaxSearch.isInactive = New com.netsuite.webservices.SearchBooleanField
                stSalesTaxSearch.isInactive.searchValue = False
                stSalesTaxSearch.isInactive.searchValueSpecified = True

                clSearchResults = itmSalesTaxCode.getItems({}, True)

                ' With no results, the existing _TaxCodeList is left as it was and True is still
                ' returned. A Nothing result makes Count throw, which the catch turns into False.
                If clSearchResults.Count > 0 Then
                    _TaxCodeList = New Dictionary(Of String, Double)
                    For Each oTaxCode In clSearchResults
                        ' A repeated display name makes Add throw, so the load returns False with
                        ' _TaxCodeList holding only the entries added before it.
                        _TaxCodeList.Add(oTaxCode.displayName, oTaxCode.rate)
                        ' Lets the form process pending messages between entries so the UI keeps
                        ' responding during a long list.
                        Application.DoEvents()
                    Next
                End If
            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reports success without changing any pricing.
    ''' </summary>
    Public Overrides Function setPricingLevels(oParams As GEParams) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The first sale that GetSales finds, or Nothing.
    ''' </summary>
    Public Overrides Function GetSale(oParams As GESaleParams) As GESale
        Dim clSales As List(Of GESale) = GetSales(oParams)
        If IsNothing(clSales) OrElse clSales.Count = 0 Then Return Nothing
        Return clSales(0)
    End Function

    ' NetSuite reads through saved searches, whose own filters pick the records, so it adds no
    ' criteria of its own (as getAccountingSalesCriteria above).
    Public Overrides Function GetItemCriteria(iCategoryListID As Integer, iParentSkuFieldID As Integer, dLastSyncDate As Date?) As List(Of String)
        Return New List(Of String)
    End Function

    ''' <summary>
    ''' Empty, as GetItemCriteria is.
    ''' </summary>
    Public Overrides Function GetSurchargeCriteria() As List(Of String)
        Return New List(Of String)
    End Function

    ''' <summary>
    ''' The internal id of the NetSuite shipping method named sShipVia, or "" when none matches.
    ''' </summary>
    Public Overrides Function getShipVia(sShipVia As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String
        Try
            Dim clShipMethod As New NetsuiteShippingMethod With {._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection}
            ' TryCast gives Nothing when oParams is not a GENetsuiteParams, and that Nothing is
            ' what getShipMethodItem receives.
            Dim refShipVia As com.netsuite.webservices.RecordRef = clShipMethod.getShipMethodItem(TryCast(oParams, GENetsuiteParams), "", sShipVia)
            If IsNothing(refShipVia) Then Return ""
            Return refShipVia.internalId
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Loads the account's price levels; False when none could be read.
    ''' </summary>
    Protected Overrides Function LoadPriceLevels(oParams As GEParams) As Boolean
        Try
            Dim clPricing As New NetsuitePricingLevel With {._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection}
            ' Success is judged only by getItems returning a list that is not Nothing, so an empty
            ' list still counts as True.
            Return Not IsNothing(clPricing.getItems(New String() {"isInactive eq False"}))
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Customers from NetSuite's customer records. The GE criteria are SQL or OData text that a
    ''' NetSuite search cannot take, so they are not applied. Nothing on failure.
    ''' </summary>
    Public Overrides Function GetCustomers(oParams As GECustomerParams) As List(Of GECustomerEntity)
        Try
            Dim clTable As New NetsuiteCustomer With {._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection}
            ' A new CustomerSearchBasic with nothing set applies no filter, so every customer the
            ' search returns is mapped.
            Dim clCustomers As List(Of com.netsuite.webservices.Customer) = clTable.getCustomers(New com.netsuite.webservices.CustomerSearchBasic)
            If IsNothing(clCustomers) Then Return Nothing
            ' The order is kept, which matters to GetCustomer and to the card lookups that take
            ' the first match.
            Return clCustomers.Select(Function(c) ToCustomerEntity(c)).ToList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The first customer that GetCustomers finds, or Nothing.
    ''' </summary>
    Public Overrides Function GetCustomer(oParams As GECustomerParams) As GECustomerEntity
        Dim clCustomers As List(Of GECustomerEntity) = GetCustomers(oParams)
        If IsNothing(clCustomers) OrElse clCustomers.Count = 0 Then Return Nothing
        Return clCustomers(0)
    End Function

    ''' <summary>
    ''' Copies NetSuite customer fields onto a GECustomerEntity. entityId becomes entity_number, the
    ''' key that LoadCardList and LoadSingleCard match on; phone and altPhone become phone1 and
    ''' phone2; isPerson becomes is_individual.
    ''' </summary>
    Private Function ToCustomerEntity(c As com.netsuite.webservices.Customer) As GECustomerEntity
        Dim oCustomer As New GECustomerEntity With {
            .internal_id = c.internalId, .external_id = c.externalId, .entity_number = c.entityId,
            .company_name = c.companyName, .first_name = c.firstName, .last_name = c.lastName,
            .customer_email = c.email, .phone1 = c.phone, .phone2 = c.altPhone, .fax = c.fax,
            .is_individual = c.isPerson}
        Return oCustomer
    End Function

    ''' <summary>
    ''' The first category that GetDepartments finds for oParams.ItemCategory, or Nothing.
    ''' </summary>
    Public Overrides Function GetDepartment(oParams As GEDepartmentParams) As GEDepartment
        ' GEDepartmentParams goes straight to GetDepartments, which reads only its ItemCategory.
        Dim clDepartments As List(Of GEDepartment) = GetDepartments(oParams)
        If IsNothing(clDepartments) OrElse clDepartments.Count = 0 Then Return Nothing
        Return clDepartments(0)
    End Function

    ''' <summary>
    ''' Items from the NetSuite saved item search oParams.SearchID, whose own filters pick the items (as
    ''' GetSales reads its saved search). Nothing on failure.
    ''' </summary>
    Public Overrides Function GetItems(oParams As GEItemParams) As List(Of GEItem)
        Try
            Dim clTable As New NonSerializedNetsuiteItem With {._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection}
            Dim clRows As com.netsuite.webservices.SearchRow() = clTable.getItemsFromSavedSearch(New com.netsuite.webservices.ItemSearchAdvanced With {.savedSearchId = oParams.SearchID.Value})
            ' Nothing from the helper is passed on as Nothing, while an empty row array gives an
            ' empty list.
            If IsNothing(clRows) Then Return Nothing
            Dim oReturn As New List(Of GEItem)
            ' The For Each casts each row to ItemSearchRow. A row of any other type throws, and
            ' the whole read returns Nothing.
            For Each clRow As com.netsuite.webservices.ItemSearchRow In clRows
                Dim oItem As New GEItem
                ' Each basic column is an array of search values, and only its first element is
                ' read. A column that is Nothing leaves that GEItem field unset: a row whose
                ' itemId holds one value and whose externalId is Nothing gives an item with that
                ' value as sku and no external id.
                With clRow.basic
                    If Not IsNothing(.internalId) Then oItem.internalIdField = .internalId(0).searchValue.internalId
                    If Not IsNothing(.externalId) Then oItem.externalIdField = .externalId(0).searchValue.externalId
                    If Not IsNothing(.itemId) Then oItem.sku = .itemId(0).searchValue
                End With
                oReturn.Add(oItem)
            Next
            Return oReturn
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The first item that GetItems finds, or Nothing.
    ''' </summary>
    Public Overrides Function GetItem(oParams As GEItemParams) As GEItem
        Dim clItems As List(Of GEItem) = GetItems(oParams)
        If IsNothing(clItems) OrElse clItems.Count = 0 Then Return Nothing
        Return clItems(0)
    End Function

    ''' <summary>
    ''' Active manufacturer custom records from NetSuite. Nothing on failure.
    ''' </summary>
    Public Overrides Function GetManufacturers(oParams As GEManufacturerParams) As List(Of GEManufacturer)
        Try
            Dim clTable As New NetsuiteManufacturer With {._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection}
            Dim crsb As New com.netsuite.webservices.CustomRecordSearchBasic
            ' searchValueSpecified must be True for the isInactive filter to be sent, so only
            ' active manufacturer records come back.
            crsb.isInactive = New com.netsuite.webservices.SearchBooleanField With {.searchValue = False, .searchValueSpecified = True}
            Dim clRecords As List(Of com.netsuite.webservices.CustomRecord) = clTable.getManufacturers(crsb)
            If IsNothing(clRecords) Then Return Nothing
            ' isActiveField is the negation of isInactive, as in GetDepartments.
            Return clRecords.Select(Function(r) New GEManufacturer With {
                .internalIdField = r.internalId, .externalIdField = r.externalId, .displayNameField = r.name,
                .createdDateField = r.created, .modifiedDateField = r.lastModified, .isActiveField = Not r.isInactive}).ToList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The first manufacturer that GetManufacturers finds, or Nothing.
    ''' </summary>
    Public Overrides Function GetManufacturer(oParams As GEManufacturerParams) As GEManufacturer
        Dim clManufacturers As List(Of GEManufacturer) = GetManufacturers(oParams)
        If IsNothing(clManufacturers) OrElse clManufacturers.Count = 0 Then Return Nothing
        Return clManufacturers(0)
    End Function

    ''' <summary>
    ''' Fills the card lookups from GetCustomers: by entity id, and by lower-case email. First card wins.
    ''' </summary>
    Protected Overrides Function LoadCardList(Optional sCriteria As List(Of String) = Nothing) As Boolean
        Try
            ' sCriteria is passed along, but GetCustomers does not apply criteria, so the lookups
            ' end up holding every customer.
            Dim clCustomers As List(Of GECustomerEntity) = GetCustomers(New GECustomerParams With {.Criteria = sCriteria})
            If IsNothing(clCustomers) Then Return False
            ' Both lookups are replaced only after a successful read, so a failed read returns
            ' False and leaves the previous lookups in place.
            _CardIDList = New Dictionary(Of String, GECustomerEntity)
            _CardEmailList = New Dictionary(Of String, GECustomerEntity)
            For Each oCard In clCustomers
                ' Customers without an entity id are left out. ContainsKey is checked first so
                ' that a repeated id is skipped instead of making Add throw.
                If Not IsNothing(oCard.entity_number) AndAlso Not _CardIDList.ContainsKey(oCard.entity_number) Then _CardIDList.Add(oCard.entity_number, oCard)
                ' Keys are lower-cased, so two emails that differ only in case share one entry,
                ' held by whichever customer came first.
                If Not IsNothing(oCard.customer_email) AndAlso Not _CardEmailList.ContainsKey(oCard.customer_email.ToLower) Then _CardEmailList.Add(oCard.customer_email.ToLower, oCard)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The customer whose entity id is sCardIdentification, or Nothing. NetSuite's customer search here
    ''' filters by internal and external id only, so the customers are read and matched.
    ''' </summary>
    Protected Overrides Function LoadSingleCard(sCardIdentification As String) As GECustomerEntity
        ' Each call reads the full customer list again.
        Dim clCustomers As List(Of GECustomerEntity) = GetCustomers(New GECustomerParams)
        If IsNothing(clCustomers) Then Return Nothing
        ' FirstOrDefault keeps the first match in GetCustomers' order and gives Nothing when none
        ' matches.
        Return clCustomers.FirstOrDefault(Function(c) c.entity_number = sCardIdentification)
    End Function

    ''' <summary>
    ''' The customer with this email (any case), or Nothing; read and matched as LoadSingleCard.
    ''' </summary>
    Protected Overrides Function LoadSingleCardByEmail(sEmail As String) As GECustomerEntity
        Dim clCustomers As List(Of GECustomerEntity) = GetCustomers(New GECustomerParams)
        If IsNothing(clCustomers) Then Return Nothing
        ' Customers without an email are skipped, and both sides are lower-cased before they are
        ' compared.
        Return clCustomers.FirstOrDefault(Function(c) Not IsNothing(c.customer_email) AndAlso c.customer_email.ToLower = LCase(sEmail))
    End Function

    ' No NetSuite table here writes customers, items or sales, sets a customer's external id, reads
    ' file contents or employee names, or holds delivery statuses.
    Public Overrides Function PutCustomer(NewCustomer As GECustomerEntity) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overrides Function PutItem(NewItem As GEItem) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overrides Function PutSale(oWebsiteOrder As GESale, oParams As GESaleParams) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overrides Function setCardExternalID(sInternalID As String, sExternalID As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overrides Function getDeliveryStatus(sValue As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String
        Throw New NotImplementedException()
    End Function
    ''' <summary>
    ''' Reports success without reading or changing clItem.
    ''' </summary>
    Public Overrides Function getItemPhoto(ByRef clItem As GEItem) As Boolean
        Return True
    End Function
    Public Overrides Function getSalesperson(sSalesPersonID As String, clCustomerEntity As GECustomerEntity) As GEAccountingSystem.SalesPerson
        Throw New NotImplementedException()
    End Function
    Protected Overrides Function LoadSalesPersonIDList() As Boolean
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
