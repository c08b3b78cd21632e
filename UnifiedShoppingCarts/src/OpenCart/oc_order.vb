' Maps the shop's order table to a row object and moves sales between that database and the
' generic sale entities in both directions. Reading goes through getItems. It loads header rows,
' calls getSalelines for each order's order_product rows and then getTotals to rebuild freight and
' tax from the order_total rows, keeping a sale only when that last step succeeds. Writing goes
' through SaveAccountingRecord, which finds or creates the order by its external_id column, stores
' the header, adds lines for a new order and then a status history row; setStatus only rewrites
' the status. Every query and child table is built from the table prefix saved by the constructor,
' and child tables share this instance's _ConnectedDatabase.
Imports RalleBex
Imports RalleBex.Tables

Namespace OpenCart

Partial Public Class oc_order
    Inherits RalleBex.Tables.MYSQL_Table
    ''' <summary>
    ''' Every column is held as text, including ids and money amounts; only the two dates are typed,
    ''' and both may be Nothing.
    ''' </summary>
    Private _order_id As String
    Private _invoice_no As String
    Private _invoice_prefix As String
    Private _store_id As String
    Private _store_name As String
    Private _store_url As String
    Private _customer_id As String
    Private _customer_group_id As String
    Private _firstname As String
    Private _lastname As String
    Private _email As String
    Private _telephone As String
    Private _fax As String
    Private _payment_firstname As String
    Private _payment_lastname As String
    Private _payment_company As String
    Private _payment_company_id As String
    Private _payment_tax_id As String
    Private _payment_address_1 As String
    Private _payment_address_2 As String
    Private _payment_city As String
    Private _payment_postcode As String
    Private _payment_country As String
    Private _payment_country_id As String
    Private _payment_zone As String
    Private _payment_zone_id As String
    Private _payment_address_format As String
    Private _payment_method As String
    Private _payment_code As String
    Private _shipping_firstname As String
    Private _shipping_lastname As String
    Private _shipping_company As String
    Private _shipping_address_1 As String
    Private _shipping_address_2 As String
    Private _shipping_city As String
    Private _shipping_postcode As String
    Private _shipping_country As String
    Private _shipping_country_id As String
    Private _shipping_zone As String
    Private _shipping_zone_id As String
    Private _shipping_address_format As String
    Private _shipping_method As String
    Private _shipping_code As String
    Private _comment As String
    Private _total As String
    Private _order_status_id As String
    Private _affiliate_id As String
    Private _commission As String
    Private _language_id As String
    Private _currency_id As String
    Private _currency_code As String
    Private _currency_value As String
    Private _ip As String
    Private _forwarded_ip As String
    Private _user_agent As String
    Private _accept_language As String
    Private _date_added As Nullable(Of DateTime)
    Private _date_modified As Nullable(Of DateTime)
    ''' <summary>
    ''' Holds the accounting sale's internal_id; SaveAccountingRecord finds an existing order by
    ''' matching this column.
    ''' </summary>
    Private _external_id As String

    ''' <summary>
    ''' Key column named in the constructor; SaveAccountingRecord reads it as a number and treats 0
    ''' or less as no existing order.
    ''' </summary>
    Public Property order_id As String
        Get
            Return _order_id
        End Get
        Set(ByVal value As String)
            _order_id = value
        End Set
    End Property
    Public Property invoice_no As String
        Get
            Return _invoice_no
        End Get
        Set(ByVal value As String)
            _invoice_no = value
        End Set
    End Property
    Public Property invoice_prefix As String
        Get
            Return _invoice_prefix
        End Get
        Set(ByVal value As String)
            _invoice_prefix = value
        End Set
    End Property
    Public Property store_id As String
        Get
            Return _store_id
        End Get
        Set(ByVal value As String)
            _store_id = value
        End Set
    End Property
    Public Property store_name As String
        Get
            Return _store_name
        End Get
        Set(ByVal value As String)
            _store_name = value
        End Set
    End Property
    Public Property store_url As String
        Get
            Return _store_url
        End Get
        Set(ByVal value As String)
            _store_url = value
        End Set
    End Property
    Public Property customer_id As String
        Get
            Return _customer_id
        End Get
        Set(ByVal value As String)
            _customer_id = value
        End Set
    End Property
    Public Property customer_group_id As String
        Get
            Return _customer_group_id
        End Get
        Set(ByVal value As String)
            _customer_group_id = value
        End Set
    End Property
    Public Property firstname As String
        Get
            Return _firstname
        End Get
        Set(ByVal value As String)
            _firstname = value
        End Set
    End Property
    Public Property lastname As String
        Get
            Return _lastname
        End Get
        Set(ByVal value As String)
            _lastname = value
        End Set
    End Property
    Public Property email As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property
    Public Property telephone As String
        Get
            Return _telephone
        End Get
        Set(ByVal value As String)
            _telephone = value
        End Set
    End Property
    Public Property fax As String
        Get
            Return _fax
        End Get
        Set(ByVal value As String)
            _fax = value
        End Set
    End Property
    Public Property payment_firstname As String
        Get
            Return _payment_firstname
        End Get
        Set(ByVal value As String)
            _payment_firstname = value
        End Set
    End Property
    Public Property payment_lastname As String
        Get
            Return _payment_lastname
        End Get
        Set(ByVal value As String)
            _payment_lastname = value
        End Set
    End Property
    Public Property payment_company As String
        Get
            Return _payment_company
        End Get
        Set(ByVal value As String)
            _payment_company = value
        End Set
    End Property
    Public Property payment_company_id As String
        Get
            Return _payment_company_id
        End Get
        Set(ByVal value As String)
            _payment_company_id = value
        End Set
    End Property
    Public Property payment_tax_id As String
        Get
            Return _payment_tax_id
        End Get
        Set(ByVal value As String)
            _payment_tax_id = value
        End Set
    End Property
    Public Property payment_address_1 As String
        Get
            Return _payment_address_1
        End Get
        Set(ByVal value As String)
            _payment_address_1 = value
        End Set
    End Property
    Public Property payment_address_2 As String
        Get
            Return _payment_address_2
        End Get
        Set(ByVal value As String)
            _payment_address_2 = value
        End Set
    End Property
    Public Property payment_city As String
        Get
            Return _payment_city
        End Get
        Set(ByVal value As String)
            _payment_city = value
        End Set
    End Property
    Public Property payment_postcode As String
        Get
            Return _payment_postcode
        End Get
        Set(ByVal value As String)
            _payment_postcode = value
        End Set
    End Property
    Public Property payment_country As String
        Get
            Return _payment_country
        End Get
        Set(ByVal value As String)
            _payment_country = value
        End Set
    End Property
    Public Property payment_country_id As String
        Get
            Return _payment_country_id
        End Get
        Set(ByVal value As String)
            _payment_country_id = value
        End Set
    End Property
    Public Property payment_zone As String
        Get
            Return _payment_zone
        End Get
        Set(ByVal value As String)
            _payment_zone = value
        End Set
    End Property
    Public Property payment_zone_id As String
        Get
            Return _payment_zone_id
        End Get
        Set(ByVal value As String)
            _payment_zone_id = value
        End Set
    End Property
    Public Property payment_address_format As String
        Get
            Return _payment_address_format
        End Get
        Set(ByVal value As String)
            _payment_address_format = value
        End Set
    End Property
    Public Property payment_method As String
        Get
            Return _payment_method
        End Get
        Set(ByVal value As String)
            _payment_method = value
        End Set
    End Property
    Public Property payment_code As String
        Get
            Return _payment_code
        End Get
        Set(ByVal value As String)
            _payment_code = value
        End Set
    End Property
    Public Property shipping_firstname As String
        Get
            Return _shipping_firstname
        End Get
        Set(ByVal value As String)
            _shipping_firstname = value
        End Set
    End Property
    Public Property shipping_lastname As String
        Get
            Return _shipping_lastname
        End Get
        Set(ByVal value As String)
            _shipping_lastname = value
        End Set
    End Property
    Public Property shipping_company As String
        Get
            Return _shipping_company
        End Get
        Set(ByVal value As String)
            _shipping_company = value
        End Set
    End Property
    Public Property shipping_address_1 As String
        Get
            Return _shipping_address_1
        End Get
        Set(ByVal value As String)
            _shipping_address_1 = value
        End Set
    End Property
    Public Property shipping_address_2 As String
        Get
            Return _shipping_address_2
        End Get
        Set(ByVal value As String)
            _shipping_address_2 = value
        End Set
    End Property
    Public Property shipping_city As String
        Get
            Return _shipping_city
        End Get
        Set(ByVal value As String)
            _shipping_city = value
        End Set
    End Property
    Public Property shipping_postcode As String
        Get
            Return _shipping_postcode
        End Get
        Set(ByVal value As String)
            _shipping_postcode = value
        End Set
    End Property
    Public Property shipping_country As String
        Get
            Return _shipping_country
        End Get
        Set(ByVal value As String)
            _shipping_country = value
        End Set
    End Property
    Public Property shipping_country_id As String
        Get
            Return _shipping_country_id
        End Get
        Set(ByVal value As String)
            _shipping_country_id = value
        End Set
    End Property
    Public Property shipping_zone As String
        Get
            Return _shipping_zone
        End Get
        Set(ByVal value As String)
            _shipping_zone = value
        End Set
    End Property
    Public Property shipping_zone_id As String
        Get
            Return _shipping_zone_id
        End Get
        Set(ByVal value As String)
            _shipping_zone_id = value
        End Set
    End Property
    Public Property shipping_address_format As String
        Get
            Return _shipping_address_format
        End Get
        Set(ByVal value As String)
            _shipping_address_format = value
        End Set
    End Property
    Public Property shipping_method As String
        Get
            Return _shipping_method
        End Get
        Set(ByVal value As String)
            _shipping_method = value
        End Set
    End Property
    Public Property shipping_code As String
        Get
            Return _shipping_code
        End Get
        Set(ByVal value As String)
            _shipping_code = value
        End Set
    End Property
    Public Property comment As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            _comment = value
        End Set
    End Property
    ''' <summary>
    ''' Text form of the order total; getItems hands the row's value on as a provisional sale total,
    ''' and SaveAccountingRecord fills it from the sale's inclusive total.
    ''' </summary>
    Public Property total As String
        Get
            Return _total
        End Get
        Set(ByVal value As String)
            _total = value
        End Set
    End Property
    ''' <summary>
    ''' Status id written by both save paths; SaveAccountingRecord also copies it into the history
    ''' row it adds.
    ''' </summary>
    Public Property order_status_id As String
        Get
            Return _order_status_id
        End Get
        Set(ByVal value As String)
            _order_status_id = value
        End Set
    End Property
    Public Property affiliate_id As String
        Get
            Return _affiliate_id
        End Get
        Set(ByVal value As String)
            _affiliate_id = value
        End Set
    End Property
    Public Property commission As String
        Get
            Return _commission
        End Get
        Set(ByVal value As String)
            _commission = value
        End Set
    End Property
    Public Property language_id As String
        Get
            Return _language_id
        End Get
        Set(ByVal value As String)
            _language_id = value
        End Set
    End Property
    Public Property currency_id As String
        Get
            Return _currency_id
        End Get
        Set(ByVal value As String)
            _currency_id = value
        End Set
    End Property
    Public Property currency_code As String
        Get
            Return _currency_code
        End Get
        Set(ByVal value As String)
            _currency_code = value
        End Set
    End Property
    Public Property currency_value As String
        Get
            Return _currency_value
        End Get
        Set(ByVal value As String)
            _currency_value = value
        End Set
    End Property
    Public Property ip As String
        Get
            Return _ip
        End Get
        Set(ByVal value As String)
            _ip = value
        End Set
    End Property
    Public Property forwarded_ip As String
        Get
            Return _forwarded_ip
        End Get
        Set(ByVal value As String)
            _forwarded_ip = value
        End Set
    End Property
    Public Property user_agent As String
        Get
            Return _user_agent
        End Get
        Set(ByVal value As String)
            _user_agent = value
        End Set
    End Property
    Public Property accept_language As String
        Get
            Return _accept_language
        End Get
        Set(ByVal value As String)
            _accept_language = value
        End Set
    End Property
    Public Property date_added As Nullable(Of DateTime)
        Get
            Return _date_added
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _date_added = value
        End Set
    End Property
    Public Property date_modified As Nullable(Of DateTime)
        Get
            Return _date_modified
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _date_modified = value
        End Set
    End Property
    ''' <summary>
    ''' Matching key used by SaveAccountingRecord; setStatus copies it from the shop sale unchanged.
    ''' </summary>
    Public Property external_id As String
        Get
            Return _external_id
        End Get
        Set(ByVal value As String)
            _external_id = value
        End Set
    End Property

    Sub New(ByVal sTableHeader As String)
        ' With prefix "oc_" the table and its name both become "oc_order" and the key column is
        ' order_id. The prefix is kept because getSalelines, getTotals and the save methods build
        ' their sibling table names (order_product, order_total and the status, history, product
        ' and customer tables) from it.
        MyBase.New(sTableHeader & "order", "order_id", sTableHeader & "order", Nothing)

        ' Points the inherited field-name setting at order_status_id, the column that both save
        ' paths write.
        _IN_MYOB_FIELD_NAME = "order_status_id"

        OPENCART_TABLE_HEADER = sTableHeader
    End Sub

    ''' <summary>
    ''' Loads one order by key, passing RecordID as text: 42 becomes "42", and the default 0 becomes
    ''' "0".
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub

    ''' <summary>
    ''' Reads shop orders matching the criteria into sale records. Any exception is logged and returns
    ''' Nothing rather than a partial list. Rows whose LoadDataRow fails are skipped, as are orders
    ''' whose totals cannot be worked out.
    ''' </summary>
    Function getItems(ByVal oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As List(Of GenericEntites.GESale)
        Try
            Dim oItemList As New List(Of GenericEntites.GESale)
            ' Headers come from this table filtered by the params' SQL criteria; each row becomes
            ' a GEOCSale that is then given its address, lines and totals.
            Dim oTable = GetDataRecords(oParams.getSQLCriteria, "", True)

            For Each myRow As DataRow In oTable.Rows
                Dim GESale As New OpenCart.GEOCSale
                Dim bTotalsOK As Boolean = False
                ' A row that LoadDataRow rejects is dropped without a log entry, unlike a sale
                ' that fails on totals.
                If GESale.LoadDataRow(myRow) Then
                    With GESale
                        .customer_entity = New GenericEntites.GECustomerEntity
                        ' Only the shop's customer_id is carried over; the rest of the customer
                        ' entity is left empty.
                        .customer_entity.internal_id = myRow.Item("customer_id")
                        .shipping_address = New GenericEntites.GEAddress
                        With .shipping_address
                            .address_line_1 = myRow.Item("shipping_address_1")
                            .address_line_2 = myRow.Item("shipping_address_2")
                            .city_name = myRow.Item("shipping_city")
                            .post_code = myRow.Item("shipping_postcode")
                            .country_name = myRow.Item("shipping_country")
                        End With
                        .shipping_method_name = myRow.Item("shipping_method")
                        ' This header total is provisional: getTotals replaces it whenever the
                        ' order_total rows hold a "total" code.
                        .sale_inclusive_total = myRow.Item("total")
                        ' Lines are fetched by the internal_id that LoadDataRow set, so that call
                        ' must succeed first. getTotals then sums exactly these lines.
                        .item_list = getSalelines(.internal_id)
                        ' If the totals fail (including when the lines could not be loaded), the
                        ' sale is logged and left out of the list.
                        bTotalsOK = getTotals(GESale)
                    End With

                    If bTotalsOK Then
                        oItemList.Add(GESale)
                    Else
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error reading order totals", "Sale: " & GESale.internal_id)
                    End If
                End If
            Next

            ' An empty list means no order matched or none passed LoadDataRow; Nothing, below,
            ' means the whole read failed.
            Return oItemList
        Catch ex As Exception
            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error reading orders", ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads an order's product rows and turns each into a sale line with a tax-exclusive price and
    ''' total plus a tax amount. It returns an empty list when the table comes back as Nothing or
    ''' has no rows, and Nothing on any exception.
    ''' </summary>
    Protected Function getSalelines(ByVal iOrderID As Integer) As List(Of GenericEntites.GESaleItem)
        Try
            Dim aList As New List(Of GenericEntites.GESaleItem)
            ' The integer order id is joined straight into the SQL text, e.g. 57 gives "WHERE
            ' order_id = 57;".
            Dim myData = Me.GetDataTable("SELECT * FROM " & OPENCART_TABLE_HEADER & "order_product WHERE order_id = " & iOrderID & ";")

            If Not IsNothing(myData) Then
                For Each myRow As DataRow In myData.Rows
                    Dim oItem As New GenericEntites.GESaleItem
                    oItem.item_name = myRow.Item("name")
                    ' The shop's model column becomes the sku; SaveAccountingRecord writes the sku
                    ' back into model, so the two stay symmetrical.
                    oItem.sku = myRow.Item("model")
                    ' Val reads the leading number of the text, so "3" gives 3 and non-numeric
                    ' text gives 0 instead of throwing.
                    oItem.quantity = Val(myRow.Item("quantity"))

                    oItem.tax_exclusive_price = Val(myRow.Item("price"))
                    oItem.tax_exclusive_total = Val(myRow.Item("total"))
                    oItem.tax_amount = Val(myRow.Item("tax"))
                    ' The inclusive total is derived, not read: a line with total 20 and tax 2
                    ' gives 22. getTotals sums both totals, so both must be set on every line.
                    oItem.tax_inclusive_total = oItem.tax_exclusive_total + oItem.tax_amount

                    aList.Add(oItem)
                Next
            End If

            Return aList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills the sale's freight, tax and total fields from the order_total rows and the item_list
    ''' already on the sale, returning True on success. The sale object is changed in place, so
    ''' getItems sees the results without a return value.
    ''' </summary>
    Protected Function getTotals(ByRef clSale As GEOCSale) As Boolean
        Try
            ' Tax stays 0 when no "tax" row exists; freight_tax_amount then works out to minus the
            ' lines' own tax.
            Dim Tax As Double = 0

            ' Rows are read by the sale's internal_id; if the table is Nothing, the header amounts
            ' keep their earlier values and only the line-based figures below are computed.
            Dim myData = Me.GetDataTable("SELECT * FROM " & OPENCART_TABLE_HEADER & "order_total WHERE order_id = " & clSale.internal_id & ";")

            ' Start with header/footer information
            With clSale
                If Not IsNothing(myData) Then
                    For Each myRow As DataRow In myData.Rows
                        ' Codes other than these four are ignored, and if a code appears twice the
                        ' later row wins.
                        Select Case myRow.Item("code").ToString
                            Case "sub_total"
                                ' This value is overwritten below by the sum of the lines, so the
                                ' shop's own sub_total row does not survive.
                                .sale_exclusive_total_lines = Val(myRow.Item("value"))
                            Case "shipping"
                                .freight_exclusive_amount = Val(myRow.Item("value"))
                            Case "tax"
                                Tax = Val(myRow.Item("value"))
                            Case "total"
                                .sale_inclusive_total = Val(myRow.Item("value"))
                        End Select
                    Next
                End If

                ' Calculate totals
                Dim dblLineExcTotal As Double = 0
                Dim dblLineIncTotal As Double = 0

                ' Get line totals (in case there is an issue with freight or rounding)
                For Each oLine As GenericEntites.GESaleItem In clSale.item_list
                    ' The sums cover only the lines that getSalelines loaded, not the shop's
                    ' sub_total row.
                    dblLineExcTotal += oLine.tax_exclusive_total
                    dblLineIncTotal += oLine.tax_inclusive_total
                Next

                .sale_exclusive_total_lines = dblLineExcTotal
                .sale_inclusive_total_lines = dblLineIncTotal

                ' Worked example: rows sub_total 100, shipping 10, tax 11 and total 121, with
                ' lines summing to 100 exclusive and 110 inclusive, give sale_exclusive_total 121
                ' - 11 = 110, freight tax 11 - (110 - 100) = 1 and freight inclusive 10 + 1 = 11.
                ' Freight tax is whatever order tax the lines do not account for, so rounding
                ' differences land there.
                .sale_exclusive_total = .sale_inclusive_total - Tax
                .freight_tax_amount = Tax - (.sale_inclusive_total_lines - .sale_exclusive_total_lines)
                .freight_inclusive_amount = .freight_exclusive_amount + .freight_tax_amount

            End With
            Return True
        Catch ex As Exception
            ' Any exception, including one from looping over an item_list of Nothing, becomes
            ' False; getItems then logs the sale and leaves it out.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes an accounting sale as a shop order. The match is on the order's external_id column
    ''' holding the accounting internal_id. A new order also gets its lines, and every call that
    ''' stores the order adds a status history row.
    ''' </summary>
    Function SaveAccountingRecord(ByVal AccountingSale As RalleBex.Tables.GenericEntites.GESale, ByVal bNewRecord As Boolean, ByVal oParams As GESaleParams, ByRef _LogErrors As clsErrorLogging) As Boolean

        Try
            Dim isOK As Boolean = True

            ' The order is written through a fresh instance sharing this one's connection, so this
            ' object's own fields are left untouched. myTable is just a second name for the same
            ' object, as is the second variable in each pair below.
            Dim OrderTable As New OpenCart.oc_order(OPENCART_TABLE_HEADER)
            OrderTable._ConnectedDatabase = _ConnectedDatabase
            Dim myTable As OpenCart.oc_order = OrderTable

            ' Used only to map each line's sku to a product id when a new order's lines are
            ' stored.
            Dim productTable As New OpenCart.oc_product(OPENCART_TABLE_HEADER)
            productTable._ConnectedDatabase = _ConnectedDatabase
            Dim myProduct As OpenCart.oc_product = productTable

            ' Used to look up order_status_id from the sale's status name before the header is
            ' stored.
            Dim InStockTable As New OpenCart.oc_order_status(OPENCART_TABLE_HEADER)
            InStockTable._ConnectedDatabase = _ConnectedDatabase
            Dim StatusTable As OpenCart.oc_order_status = InStockTable

            ' Receives one history row at the end of a call whose earlier stores all succeeded.
            Dim ordHistTable As New OpenCart.oc_order_history(OPENCART_TABLE_HEADER)
            ordHistTable._ConnectedDatabase = _ConnectedDatabase
            Dim ordHistory As OpenCart.oc_order_history = ordHistTable

            ' Created only when the customer has no external_id, so that the shop customer has to
            ' be found by its own external_id column.
            Dim customerTable As OpenCart.oc_customer


            With myTable
                ' Looks for an existing order whose external_id column holds the accounting
                ' internal_id; the result decides below whether this is an insert or an update.
                ._order_id = .getInternalID(AccountingSale.internal_id, "external_id")
                ._external_id = AccountingSale.internal_id

                ' The status is set for new and existing orders alike and is later copied into the
                ' history row.
                .order_status_id = StatusTable.GetIDByField(AccountingSale.sale_status, "name")

                ' The bNewRecord argument is replaced here: an order id of 0 or less means no
                ' match, so the order is new. For an existing order, only order_id, external_id,
                ' order_status_id and date_modified are set before the store.
                bNewRecord = CDbl(myTable._order_id) <= 0

                If bNewRecord Then
                    ' Set these ones for new records ONLY (otherwise they will be set as zero under OC)
                    .date_added = clCommon.MYSQLDateTime(Now)

                    If Not IsNothing(AccountingSale.document_number) Then
                        ' The accounting document number is kept as the invoice prefix; the same
                        ' number labels every log entry for this sale.
                        .invoice_prefix = AccountingSale.document_number
                    End If

                    ' Set customer details
                    If Not IsNothing(AccountingSale.customer_entity) Then
                        ' Customer fields, addresses, shipping method and total are filled only
                        ' for a new order that carries a customer entity. Without one, the order
                        ' is stored with just its id, status and dates.
                        .firstname = AccountingSale.customer_entity.first_name
                        .lastname = AccountingSale.customer_entity.last_name

                        ' Payment names same as standard customer names (for OC)
                        .payment_firstname = .firstname
                        .payment_lastname = .lastname

                        'Set customer ID
                        If Not IsNothing(AccountingSale.customer_entity.external_id) Then
                            ' A customer already linked to the shop supplies its id directly;
                            ' otherwise the shop customer whose external_id column holds the
                            ' accounting internal_id is looked up.
                            .customer_id = AccountingSale.customer_entity.external_id
                        Else
                            customerTable = New OpenCart.oc_customer(OPENCART_TABLE_HEADER)
                            customerTable._ConnectedDatabase = _ConnectedDatabase

                            .customer_id = customerTable.getInternalID(AccountingSale.customer_entity.internal_id, "external_id")
                        End If

                        'Set customer email
                        If Not IsNothing(AccountingSale.customer_entity.customer_email) Then
                            ' The email is copied only when present; otherwise it stays Nothing on
                            ' this new object.
                            .email = AccountingSale.customer_entity.customer_email
                        ElseIf Not IsNothing(AccountingSale.customer_entity.customer_email) Then
                            .email = AccountingSale.customer_entity.customer_email
                        End If

                        If Not IsNothing(AccountingSale.customer_entity.company_name) Then
                            ' The company name goes only into the payment company; no shipping
                            ' company is set.
                            .payment_company = AccountingSale.customer_entity.company_name
                        End If

                        ' Back to header for the billing address


                        If Not IsNothing(AccountingSale.customer_entity.billing_address) Then
                            With AccountingSale.customer_entity.billing_address

                                ' Each address part is copied only when present, so a missing part
                                ' stays Nothing here rather than being written as an empty value.
                                If Not IsNothing(.address_line_1) Then myTable.payment_address_1 = .address_line_1
                                If Not IsNothing(.address_line_2) Then myTable.payment_address_2 = .address_line_2
                                If Not IsNothing(.city_name) Then myTable.payment_city = .city_name
                                If Not IsNothing(.post_code) Then myTable.payment_postcode = .post_code
                                If Not IsNothing(.state_name) Then myTable.payment_zone = .state_name
                                If Not IsNothing(.country_name) Then myTable.payment_country = .country_name

                            End With

                        End If

                        If Not IsNothing(AccountingSale.customer_entity.shipping_addresses) Then
                            ' Only the first shipping address in the list is used for the order's
                            ' shipping columns.
                            With AccountingSale.customer_entity.shipping_addresses(0)

                                If Not IsNothing(.address_line_1) Then myTable.shipping_address_1 = .address_line_1
                                If Not IsNothing(.address_line_2) Then myTable.shipping_address_2 = .address_line_2
                                If Not IsNothing(.city_name) Then myTable.shipping_city = .city_name
                                If Not IsNothing(.post_code) Then myTable.shipping_postcode = .post_code
                                If Not IsNothing(.state_name) Then myTable.shipping_zone = .state_name
                                If Not IsNothing(.country_name) Then myTable.shipping_country = .country_name

                            End With
                        End If

                        If Not IsNothing(AccountingSale.shipping_method_name) Then
                            .shipping_method = AccountingSale.shipping_method_name
                        End If

                        If Not IsNothing(AccountingSale.sale_inclusive_total) Then
                            ' The order total is kept as text, taken from the sale's inclusive
                            ' total.
                            .total = AccountingSale.sale_inclusive_total
                        End If

                    End If

                End If

                ' Set on every call, so an update always refreshes the modified time even when
                ' only the status changed.
                .date_modified = clCommon.MYSQLDateTime(Now)

            End With

            ' The header is stored before any lines; the lines and the history row read
            ' myTable.order_id after this store.
            isOK = myTable.Store(False, "", False)

            ' New records get the whole shebang stored...
            If isOK And bNewRecord Then
                ' Keeps each stored line so that a later failure can remove them again.
                Dim storedLines As New List(Of OpenCart.oc_order_product)
                ' Save the lines :-)
                For Each SaleItem As RalleBex.Tables.GenericEntites.GESaleItem In AccountingSale.item_list

                    ' Each line gets its own row object on the same connection.
                    Dim fakeChild As New OpenCart.oc_order_product(OPENCART_TABLE_HEADER)
                    fakeChild._ConnectedDatabase = _ConnectedDatabase

                    Dim myLine As OpenCart.oc_order_product = fakeChild

                    With myLine
                        Dim mySKU = SaleItem

                        ' Links the line to the header that was just stored.
                        .order_id = myTable.order_id

                        If Not IsNothing(mySKU.sku) Then
                            ' The product id comes from the shop's product table by sku, and the
                            ' sku also goes into the model column.
                            .product_id = myProduct.GetRecordID(SaleItem.sku)
                        End If

                        If Not IsNothing(mySKU.quantity) Then .quantity = mySKU.quantity

                        If Not IsNothing(mySKU.sku) Then .model = mySKU.sku

                        If Not IsNothing(mySKU.tax_exclusive_price) Then .price = mySKU.tax_exclusive_price
                        ' The line total is stored tax-exclusive; getSalelines rebuilds the
                        ' inclusive total from this value plus tax.
                        If Not IsNothing(mySKU.tax_exclusive_total) Then .total = mySKU.tax_exclusive_total

                        If Not IsNothing(mySKU.tax_amount) Then .tax = mySKU.tax_amount

                    End With

                    ' The first line that fails to store stops the loop, and the remaining lines
                    ' are not attempted.
                    If Not myLine.Store(False, "", False) Then
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error adding line to order", "Sale: " & AccountingSale.document_number & ", Sku: " & SaleItem.sku)
                        isOK = False
                        Exit For
                    Else
                        storedLines.Add(myLine)
                    End If
                Next

                If Not isOK Then
                    ' Removes the stored lines and the order header when a line failed, so a new
                    ' order is not kept with a partial set of lines.
                    For Each storedLine As OpenCart.oc_order_product In storedLines
                        storedLine.Remove()
                    Next
                    myTable.Remove()
                End If

            ElseIf bNewRecord Then ' And Not isOK
                ' Only the header failed here, so there are no lines to remove, and the history
                ' row below is skipped because isOK is False.
                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error adding order", "Sale: " & AccountingSale.document_number)
            ElseIf Not isOK Then
                ' An update of an existing order failed; updates never touch lines in any case.
                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error updating order", "Sale: " & AccountingSale.document_number)
            End If

            ' We are about to set an order status...so we better make sure we have history across...
            With ordHistory
                ' History takes the same order id and status as the header, so it records the
                ' status just written.
                .order_id = myTable.order_id
                .order_status_id = myTable.order_status_id
                .notify = 0 'THIS WILL BE ZERO TO STOP E-MAIL ALERTS BEING SENT OUT
                If bNewRecord Then
                    ' The comment text separates an added order from a status update using
                    ' bNewRecord as computed above.
                    .comment = "Order added by Valralia"
                Else
                    .comment = "Status updated by Valralia"
                End If
                ' Unlike the header's dates, this one is assigned Now directly.
                .date_added = Now
                ' The history row is stored only when everything before it succeeded, so a failed
                ' or rolled-back order gets none. A failure here alone makes the call return False
                ' even though the header and any lines stay stored.
                If isOK AndAlso Not .Store(True, "", False) Then
                    _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Error adding order status to order", "Sale: " & AccountingSale.document_number)
                    isOK = False
                End If

            End With

            Return isOK
        Catch ex As Exception
            ' Exceptions are logged with the document number and reported as False; anything
            ' already stored stays in place.
            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error saving order", "Sale: " & AccountingSale.document_number)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes order_id, external_id and order_status_id from a shop sale through a fresh row object
    ''' on the same connection and returns Store's result. Unlike SaveAccountingRecord, it adds no
    ''' history row and does not set date_modified.
    ''' </summary>
    Function setStatus(ByVal WebSale As OpenCart.GEOCSale, ByRef _LogErrors As clsErrorLogging) As Boolean
        Try
            Dim myTable As New OpenCart.oc_order(OPENCART_TABLE_HEADER)
            myTable._ConnectedDatabase = _ConnectedDatabase

            myTable.order_id = WebSale.internal_id
            myTable.external_id = WebSale.external_id
            myTable.order_status_id = WebSale.sale_status_id

            Return myTable.Store(False, "", False)
        Catch ex As Exception
            ' The log entry names the sale by its shop internal_id, not by the document number
            ' used in the other save path.
            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unhandled Error settings order status", "Sale: " & WebSale.internal_id)
            Return False
        End Try
    End Function

End Class
End Namespace
