' Connects the generic accounting layer to Xero by turning generic customers and sales into Xero
' contacts and ACCREC invoices, and reading contacts and invoices back as generic entities.
' Departments and tax codes are read through the NetSuite connection held by the same connected
' database, not through Xero. Most methods dereference the inherited _ConnectedDatabase without
' checking it, so it must be set before they are called. PutSale changes the incoming sale in
' place before building the invoice from it. Many overrides throw NotImplementedException, and a
' few return fixed empty results.
#Region "Imports"
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports RalleBex.Tables.XeroTables
#End Region

Namespace Tables.GenericEntites.Xero
    Public Class XeroAccountingSystem
        Inherits GEAccountingSystem

#Region "Properties"
        ''' <summary>
        ''' GetDepartments and GetTaxCodes declare locals with these names and return new lists, so
        ''' neither method fills these fields.
        ''' </summary>
        Protected clDepartments As List(Of GEDepartment)
        Protected clTaxCodes As List(Of GETax)

#End Region
#Region "Methods - New"
        ''' <summary>
        ''' Sets the name, system id and logo that the base class exposes for this accounting
        ''' system.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            _AccountingName = "Xero"
            _AccountingSystemID = AccountingSystemType.Xero
            _Logo = My.Resources.accounting_xero
        End Sub
#End Region
#Region "Customers"
        Public Overrides Function GetCustomer(oParams As GECustomerParams) As GECustomerEntity
            Throw New NotImplementedException()
        End Function
        ''' <summary>
        ''' Ignores oParams and returns the Xero connection's contact list as given.
        ''' </summary>
        Public Overrides Function GetCustomers(oParams As GECustomerParams) As List(Of GECustomerEntity)

            Return _ConnectedDatabase._XeroConnection.getContacts
        End Function
        ''' <summary>
        ''' Maps the generic customer onto a new Xero Contact marked as a customer and returns the
        ''' Boolean from the Xero connection's putContact. An exception thrown here, such as a
        ''' missing name, reaches the caller.
        ''' </summary>
        Public Overrides Function PutCustomer(NewCustomer As GECustomerEntity) As Boolean
            Dim clContact As New RalleBex.Tables.XeroTables.Contact
            With clContact

                .IsCustomer = True
                If IsNothing(NewCustomer.last_name) = False Then .LastName = NewCustomer.last_name
                If IsNothing(NewCustomer.first_name) = False Then .FirstName = NewCustomer.first_name
                ' Name comes from company_name when it has non-blank text. A blank company name
                ' falls back to the first and last names, and throws if either is Nothing. A
                ' Nothing company_name leaves Name unset and does not throw. Example: company "
                ' ", first "A", last "B" gives Name "A B".
                If IsNothing(NewCustomer.company_name) = False Then
                    If NewCustomer.company_name.Trim.Length > 0 Then
                        .Name = NewCustomer.company_name
                    Else
                        If IsNothing(NewCustomer.last_name) = False And IsNothing(NewCustomer.first_name) = False Then
                            ' Trim drops the edge space when one part is empty: first "" and last
                            ' "B" give " B", which becomes "B".
                            .Name = Trim(NewCustomer.first_name & " " & NewCustomer.last_name)
                        Else
                            Throw New Exception("Unable to Save Customer, name is required")
                        End If
                    End If
                End If
                ' Copied without a Nothing check, so a Nothing entity_number is passed through as
                ' is.
                .AccountNumber = NewCustomer.entity_number
                If IsNothing(NewCustomer.customer_email) = False Then .EmailAddress = NewCustomer.customer_email
                If IsNothing(NewCustomer.website) = False Then .Website = NewCustomer.website

                ' Phones is always a new list. Each non-Nothing phone is added in order 1 to 3,
                ' and an empty string still counts as present because IsNothing("") is False.
                .Phones = New List(Of Phones)
                If IsNothing(NewCustomer.phone1) = False Then .Phones.Add(New Phones With {.PhoneNumber = NewCustomer.phone1})
                If IsNothing(NewCustomer.phone2) = False Then .Phones.Add(New Phones With {.PhoneNumber = NewCustomer.phone2})
                If IsNothing(NewCustomer.phone3) = False Then .Phones.Add(New Phones With {.PhoneNumber = NewCustomer.phone3})

                ' Only the billing address is sent, as one Addresses entry. billing_address itself
                ' must not be Nothing, or reading its lines throws.
                .Addresses = New List(Of Addresses)
                Dim clNewAddress As New Addresses
                If IsNothing(NewCustomer.billing_address.address_line_1) = False Then clNewAddress.AddressLine1 = NewCustomer.billing_address.address_line_1
                If IsNothing(NewCustomer.billing_address.address_line_2) = False Then clNewAddress.AddressLine2 = NewCustomer.billing_address.address_line_2
                If IsNothing(NewCustomer.billing_address.address_line_3) = False Then clNewAddress.AddressLine3 = NewCustomer.billing_address.address_line_3
                If IsNothing(NewCustomer.billing_address.address_line_4) = False Then clNewAddress.AddressLine4 = NewCustomer.billing_address.address_line_4
                If IsNothing(NewCustomer.billing_address.city_name) = False Then clNewAddress.City = NewCustomer.billing_address.city_name
                .Addresses.Add(clNewAddress)

            End With

            Return _ConnectedDatabase._XeroConnection.putContact(clContact)
        End Function
#End Region
#Region "Department"
        Public Overrides Function GetDepartment(oParams As GEDepartmentParams) As GEDepartment
            Throw New NotImplementedException()
        End Function
        ''' <summary>
        ''' Searches NetSuite custom records through the website category helper for active records
        ''' whose custrecord_wc_modified flag is true. Each record becomes a GEDepartment. A Nothing
        ''' result or any exception returns Nothing, while no matches give an empty list.
        ''' </summary>
        Public Overrides Function GetDepartments(oParams As GEParams) As List(Of GEDepartment)
            Try
                Dim clDepartments As New List(Of GEDepartment)
                Dim clRecords As List(Of com.netsuite.webservices.CustomRecord)
                With New RalleBex.Tables.NetsuiteTables.NetsuiteWebsiteCategory
                    ._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection

                    Dim clBasicSearch As New com.netsuite.webservices.CustomRecordSearchBasic
                    clBasicSearch.isInactive = New com.netsuite.webservices.SearchBooleanField
                    clBasicSearch.isInactive.searchValue = False
                    clBasicSearch.isInactive.searchValueSpecified = True
                    Dim clCustomFieldSearch As New com.netsuite.webservices.SearchBooleanCustomField
                    With clCustomFieldSearch
                        .scriptId = "custrecord_wc_modified"
                        .searchValueSpecified = True
                        .searchValue = True
                    End With
                    clBasicSearch.customFieldList = {clCustomFieldSearch}

                    ' The category filter is set on the helper object, not added to the search
                    ' criteria built above.
                    .custrecord_wc_internal_id = oParams.ItemCategory

                    clRecords = .getWebsiteCategoryItems(clBasicSearch, False)
                    If IsNothing(clRecords) Then Return Nothing
                    For Each oRecord In clRecords
                        Dim clDepartment As New GEDepartment
                        With clDepartment
                            .internalIdField = oRecord.internalId
                            .externalIdField = oRecord.externalId
                            .displayNameField = oRecord.name
                            .modifiedDateField = oRecord.lastModified
                            .createdDateField = oRecord.created
                            ' The generic flag is the inverse of NetSuite's isInactive, so an
                            ' inactive record maps to isActiveField = False.
                            .isActiveField = Not oRecord.isInactive
                        End With
                        clDepartments.Add(clDepartment)
                    Next

                    Return clDepartments
                End With
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
#End Region
#Region "Items"
        Public Overrides Function GetItem(oParams As GEItemParams) As GEItem
            Throw New NotImplementedException()
        End Function
        ''' <summary>
        ''' Returns Nothing for any parameters.
        ''' </summary>
        Public Overrides Function GetItems(oParams As GEItemParams) As List(Of GEItem)
            Dim clItems As New RalleBex.Tables.CYMELIA_Brivodex.Item

            Return Nothing
        End Function

        Public Overrides Function GetItemCriteria(iCategoryListID As Integer, iParentSkuFieldID As Integer, dLastSyncDate As Nullable(Of Date)) As List(Of String)
            Throw New NotImplementedException()
        End Function

#End Region
        ''' <summary>
        ''' Returns an empty criteria list whatever the date.
        ''' </summary>
        Public Overrides Function getAccountingSalesCriteria(dEarliestDate As Date) As List(Of String)
            Dim clCriteria As New List(Of String)

            Return clCriteria
        End Function
        Public Overrides Function GetSurchargeCriteria() As List(Of String)
            Throw New NotImplementedException()
        End Function
        Public Overrides Function PutItem(NewItem As GEItem) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Overrides Function getItemPhoto(ByRef clItem As GEItem) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Overrides Function GetManufacturer(oParams As GEManufacturerParams) As GEManufacturer
            Throw New NotImplementedException()
        End Function

        Public Overrides Function GetManufacturers(oParams As GEManufacturerParams) As List(Of GEManufacturer)
            Throw New NotImplementedException()
        End Function
#Region "Payments"
        ''' <summary>
        ''' Returns an empty list for any parameters.
        ''' </summary>
        Public Overrides Function GetPayments(oParams As GEPaymentParams) As List(Of GEPayment)
            Dim clPayments As New List(Of GEPayment)


            Return clPayments
        End Function
#End Region

        ''' <summary>
        ''' Reads sales tax items through the NetSuite tax helper, mapping itemId to tax_name and
        ''' the rate, converted with CDbl, to tax_percentage_rate. The search object built here is
        ''' not passed to getItems. A Nothing result or any exception returns Nothing.
        ''' </summary>
        Public Overrides Function GetTaxCodes(oParams As GETaxParams) As List(Of GETax)
            Try

                Dim clTaxCodes As New List(Of GETax)
                Dim clTaxes As New List(Of com.netsuite.webservices.SalesTaxItem)
                With New RalleBex.Tables.NetsuiteTables.NetsuiteSalesTaxCode
                    ._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection
                    Dim clBasicSearch As New com.netsuite.webservices.TaxGroupSearchBasic
                    clBasicSearch.isInactive = New com.netsuite.webservices.SearchBooleanField
                    clBasicSearch.isInactive.searchValue = False
                    clBasicSearch.isInactive.searchValueSpecified = True


                    clTaxes = .getItems(New String() {}, True)
                    If IsNothing(clTaxes) Then Return Nothing
                    For Each clRecord In clTaxes
                        Dim clTax As New GETax
                        clTax.internalIdField = clRecord.internalId
                        clTax.externalIdField = clRecord.externalId
                        clTax.tax_name = clRecord.itemId
                        clTax.tax_percentage_rate = CDbl(clRecord.rate)
                        clTaxCodes.Add(clTax)
                    Next

                    Return clTaxCodes
                End With
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
#Region "Sales and Credits"
        Public Overrides Function GetSale(oParams As GESaleParams) As GESale
            Throw New NotImplementedException()
        End Function
        ''' <summary>
        ''' Ignores oParams, binds an Invoice helper to the Xero connection and returns its
        ''' getInvoices result. Any exception returns Nothing.
        ''' </summary>
        Public Overrides Function GetSales(oParams As GESaleParams) As List(Of GESale)
            Try
                Dim clSales As New RalleBex.Tables.XeroTables.Invoice
                clSales._XeroConnection = _ConnectedDatabase._XeroConnection
                Return clSales.getInvoices
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' First fills in or overwrites fields on oWebsiteOrder, which the caller also sees, then
        ''' sends a Xero invoice built from it. A failed put is logged and returns False, and so is
        ''' any exception, including a malformed customer external_id rejected by Guid.Parse.
        ''' </summary>
        Public Overrides Function PutSale(oWebsiteOrder As GESale, oParams As GESaleParams) As Boolean

            Try
                With oWebsiteOrder

                    ' Header plus the last 7 characters of the zero-padded document number. For
                    ' example, Header "WEB" and document "123" give "000000123", whose last 7 are
                    ' "0000123", so the id is "WEB0000123". Numbers longer than 7 digits keep only
                    ' their last 7.
                    If IsNothing(.external_id) Then .external_id = oParams.Header & Microsoft.VisualBasic.Right("000000" & .document_number, 7)
                    ' This runs after the external_id step, so when both are Nothing the document
                    ' number becomes Header & "000000", because Right("000000", 7) is all six
                    ' zeros.
                    If IsNothing(.document_number) Then .document_number = .external_id
                    ' Always overwritten from the parameters, even when the parameter is Nothing.
                    .cust_po_number = oParams.CustomerPONumber

                    If IsNothing(.job_number) Then .job_number = oParams.JobID
                    For iItem = 0 To oWebsiteOrder.item_list.Count - 1
                        If IsNothing(oWebsiteOrder.item_list(iItem).item_bin_location_name) = False Then
                        End If
                    Next
                    ' The sale status is always replaced by the one in the parameters.
                    oWebsiteOrder.sale_status = oParams.SaleStatus

                    If IsNothing(oParams.SalesPerson) = False Then
                        .salesperson_id = oParams.SalesPerson.ID
                        .salesperson_first_name = oParams.SalesPerson.FirstName
                        .salesperson_last_name = oParams.SalesPerson.LastName
                    End If

                    ' In VB, Nothing = "" is True, so both a Nothing and an empty ShipVia keep the
                    ' order's own shipping method.
                    If oParams.ShipVia <> "" Then .shipping_method_name = oParams.ShipVia
                End With
                Dim oXeroInvoice As New Invoice
                With oXeroInvoice
                    ._XeroConnection = _ConnectedDatabase._XeroConnection
                    ' InvoiceNumber and Reference both carry the document number, which the
                    ' defaulting above has filled whenever external_id was available.
                    .InvoiceNumber = oWebsiteOrder.document_number
                    .Reference = oWebsiteOrder.document_number
                    .Date = oWebsiteOrder.sale_date
                    ' Reads the invoice Date assigned on the line above, so the invoice is due on
                    ' its own date. Swapping these two lines would leave DueDate unset.
                    .DueDate = oXeroInvoice.Date
                    .Type = "ACCREC"

                    .SentToContact = Nothing

                    ' The order's customer, by its accounting id (the Xero ContactID) where the run
                    ' found one; else the default contact.
                    .Contact = New Contact With {.ContactID = Guid.Parse(If(oWebsiteOrder.customer_entity.external_id = "", "a8cb2a69-f2f4-4eb6-a240-ff51ee93dd74", oWebsiteOrder.customer_entity.external_id))}

                    ' Each order line becomes one Xero line item. UnitAmount is the tax-exclusive
                    ' price and tax is sent separately as TaxAmount.
                    .LineItems = New List(Of LineItems)
                    For Each clItem In oWebsiteOrder.item_list
                        .LineItems.Add(New LineItems With {.ItemCode = clItem.sku,
                                       .Description = clItem.item_name,
                                       .Quantity = clItem.quantity,
                                       .UnitAmount = clItem.tax_exclusive_price,
                                       .TaxAmount = clItem.tax_amount})
                    Next


                    ' On failure, the logged message is the first entry in the database
                    ' connection's Errors collection, tagged with the order number.
                    If _ConnectedDatabase._XeroConnection.putInvoice(oXeroInvoice) = False Then
                        _LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, _ConnectedDatabase._Connection.Errors.Item(0).Description, "Order: " & oWebsiteOrder.document_number)
                        Return False
                    End If
                End With

                Return True
            Catch ex As Exception
                ' Any exception in the mapping or the put is logged with the exception attached
                ' and reported as False, not rethrown.
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error saving sale to MYOB", "Order: " & oWebsiteOrder.document_number)
                Return False
            End Try
        End Function

#End Region

        ''' <summary>
        ''' Runs the base defaults first, then makes DefaultTaxCode the customer tax code. Returns
        ''' True unless something throws.
        ''' </summary>
        Public Overrides Function LoadSaleDefaults(ByRef clWebsiteSale As GESale, ByRef oParams As GESaleParams, clValraliaOptions As RegOptions.clsApplicationOptions) As Boolean
            Dim strPath As String

            Try
                MyBase.LoadSaleDefaults(clWebsiteSale, oParams, clValraliaOptions)
                strPath = ModTransfer.PROFILE & "\"

                With oParams

                    .CouponItem = .CouponItem
                    .FreightAsItem = .FreightAsItem
                    .FreightItem = .FreightItem
                    ' Whatever default tax code the base step set is replaced by the customer tax
                    ' code.
                    .DefaultTaxCode = .CustomerTaxCode
                    .CustomerTaxCode = .CustomerTaxCode

                End With

                Return True

            Catch ex As Exception
                Return False
            End Try

        End Function

#Region "Protected Functions"
        ''' <summary>
        ''' Returns False when there is no connected database. Otherwise it rebuilds _TaxCodeList
        ''' from NetSuite sales tax items, keyed by displayName, with CDbl of the rate. An empty
        ''' result keeps the previous list. A duplicate displayName makes Dictionary.Add throw, so
        ''' the method returns False with the new list only partly filled.
        ''' </summary>
        Protected Overrides Function LoadTaxRates(oParams As GESaleParams) As Boolean
            Try

                If IsNothing(_ConnectedDatabase) = False Then
                    If IsNothing(oParams.DefaultTaxCode) = False Then
                        Dim clTaxCode = oParams.DefaultTaxCode
                    End If
                    Dim clTaxCodes As New List(Of GETax)
                    Dim clTaxList As New List(Of com.netsuite.webservices.SalesTaxItem)
                    With New RalleBex.Tables.NetsuiteTables.NetsuiteSalesTaxCode
                        ._NetSuiteConnection = _ConnectedDatabase._NetsuiteConnection
                        Dim clBasicSearch As New com.netsuite.webservices.TaxGroupSearchBasic
                        clBasicSearch.isInactive = New com.netsuite.webservices.SearchBooleanField
                        clBasicSearch.isInactive.searchValue = False
                        clBasicSearch.isInactive.searchValueSpecified = True
                        clTaxList = .getItems(New String() {}, True)

                        ' A Nothing list would throw on Count, and the catch below turns that into
                        ' False.
                        If clTaxList.Count > 0 Then
                            _TaxCodeList = New Dictionary(Of String, Double)
                            For Each clTaxCode In clTaxList
                                _TaxCodeList.Add(clTaxCode.displayName, CDbl(clTaxCode.rate))
                                ' Lets the Windows Forms message loop run between entries so the
                                ' UI keeps responding while the list is built.
                                System.Windows.Forms.Application.DoEvents()
                            Next
                        End If
                    End With

                Else
                    Return False
                End If

                Return True

            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Not supported here, so any call throws.
        ''' </summary>
        Protected Overrides Function LoadPriceLevels(oParams As GEParams) As Boolean
            Throw New NotImplementedException()
        End Function
        ''' <summary>
        ''' Does no work and reports success for any parameters.
        ''' </summary>
        Public Overrides Function setPricingLevels(oParams As GEParams) As Boolean

            Return True

        End Function
        Public Overrides Function setCardExternalID(sInternalID As String, sExternalID As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Overrides Function getSalesperson(sSalesPersonID As String, clCustomerEntity As GECustomerEntity) As GEAccountingSystem.SalesPerson
            Throw New NotImplementedException()
        End Function

        Protected Overrides Function LoadSalesPersonIDList() As Boolean
            Throw New NotImplementedException()
        End Function

        Public Overrides Function getShipVia(sShipVia As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String
            Throw New NotImplementedException()
        End Function

        Public Overrides Function getDeliveryStatus(sValue As String, clCustomerEntity As GECustomerEntity, oParams As GEParams) As String
            Throw New NotImplementedException()
        End Function
        Protected Overrides Function LoadCardList(Optional sCriteria As List(Of String) = Nothing) As Boolean
            Throw New NotImplementedException()
        End Function
        Protected Overrides Function LoadSingleCard(sCardIdentification As String) As GECustomerEntity
            Throw New NotImplementedException()
        End Function
        Protected Overrides Function LoadSingleCardByEmail(sEmail As String) As GECustomerEntity

            Throw New NotImplementedException()

        End Function

#End Region

    End Class
End Namespace
