Imports ADODB
Imports modTransfer
Imports RalleBex.Tables
Imports modTransfer.clCommon
Imports RalleBex.clMSSQLBL


''' <summary>
''' Maps one row of the prefixed us_sale_dispatch table, keyed by id, with one property per column.
''' Its Remove also deletes the sale's rows in us_sale_serial, and its queries join that table on
''' sale_id = saleid.
''' </summary>
Public Class VM2_Sale_Dispatch
    Inherits MYSQL_Table
    ''' <summary>
    ''' Prefix for the METHOD_NAME constants built inside each method, so a name reads as
    ''' "VM2_Sale_Dispatch.GetRecordID".
    ''' </summary>
    Protected Const CLASS_NAME As String = "VM2_Sale_Dispatch."
    ''' <summary>
    ''' Primary key of the dispatch row and the index field given to the base constructor. It is 0
    ''' until the row is loaded or stored.
    ''' </summary>
    Protected _id As Integer
    ''' <summary>
    ''' Held as a String, but GetRecordID and isFirstOrder handle sale ids as integers. isFirstOrder
    ''' converts this value implicitly, so it must hold digits for that call to succeed.
    ''' </summary>
    Protected _sale_id As String
    Protected _cardrecordid As Integer
    Protected _virtuemart_user_id As Integer
    Protected _invoicenumber As String
    Protected _ordernumber As String
    Protected _webnumber As String
    Protected _cust_name As String
    Protected _BillingAddress1 As String
    Protected _BillingAddress2 As String
    Protected _BillingAddress3 As String
    Protected _BillingAddress4 As String
    Protected _BillingPostcode As String
    Protected _email As String
    Protected _extra_emails As String
    Protected _sale_date? As Date
    Protected _dispatch_date? As Date
    Protected _courier_tracking As String
    Protected _boxes As Integer
    Protected _shipping_method As String
    Protected _shipping_address As String
    Protected _operator_id As Integer
    Protected _sale_status As Integer
    Protected _total_products As Integer 'order item quantity (match to serial counts to ignore serials that were recording after a cancelation and replacement)
    ''' <summary>
    ''' Counts kept beside _total_products so that serial records can be checked against the ordered
    ''' quantity.
    ''' </summary>
    Protected _total_tracked_products As Integer
    Protected _total_recorded_serials As Integer
    Property id As Integer
        Set(value As Integer)
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    ''' <summary>
    ''' Its backing field _external_id is declared further down with the other order-message fields.
    ''' VB allows that because field order has no effect on access.
    ''' </summary>
    Property external_id As Integer
        Set(value As Integer)
            _external_id = value
        End Set
        Get
            Return _external_id
        End Get
    End Property
    Property sale_id As String
        Set(value As String)
            _sale_id = value
        End Set
        Get
            Return _sale_id
        End Get
    End Property
    Property cardrecordid As Integer
        Set(value As Integer)
            _cardrecordid = value
        End Set
        Get
            Return _cardrecordid
        End Get
    End Property
    Property virtuemart_user_id As Integer
        Set(value As Integer)
            _virtuemart_user_id = value
        End Set
        Get
            Return _virtuemart_user_id
        End Get
    End Property
    Property invoicenumber As String
        Set(value As String)
            _invoicenumber = value
        End Set
        Get
            Return _invoicenumber
        End Get
    End Property
    Property ordernumber As String
        Set(value As String)
            _ordernumber = value
        End Set
        Get
            Return _ordernumber
        End Get
    End Property
    Property webnumber As String
        Set(value As String)
            _webnumber = value
        End Set
        Get
            Return _webnumber
        End Get
    End Property
    Property cust_name As String
        Set(value As String)
            _cust_name = value
        End Set
        Get
            Return _cust_name
        End Get
    End Property
    Property BillingAddress1 As String
        Set(value As String)
            _BillingAddress1 = value
        End Set
        Get
            Return _BillingAddress1
        End Get
    End Property
    Property BillingAddress2 As String
        Set(value As String)
            _BillingAddress2 = value
        End Set
        Get
            Return _BillingAddress2
        End Get
    End Property
    Property BillingAddress3 As String
        Set(value As String)
            _BillingAddress3 = value
        End Set
        Get
            Return _BillingAddress3
        End Get
    End Property
    Property BillingAddress4 As String
        Set(value As String)
            _BillingAddress4 = value
        End Set
        Get
            Return _BillingAddress4
        End Get
    End Property
    Property BillingPostcode As String
        Set(value As String)
            _BillingPostcode = value
        End Set
        Get
            Return _BillingPostcode
        End Get
    End Property
    Property email As String
        Set(value As String)
            _email = value
        End Set
        Get
            Return _email
        End Get
    End Property
    Property extra_emails As String
        Set(value As String)
            _extra_emails = value
        End Set
        Get
            Return _extra_emails
        End Get
    End Property
    Property sale_date As Date?
        Set(value? As Date)
            _sale_date = value
        End Set
        Get
            Return _sale_date
        End Get
    End Property
    Property dispatch_date As Date?
        Set(value? As Date)
            _dispatch_date = value
        End Set
        Get
            Return _dispatch_date
        End Get
    End Property
    Property courier_tracking As String
        Set(value As String)
            _courier_tracking = value
        End Set
        Get
            Return _courier_tracking
        End Get
    End Property
    Property boxes As Integer
        Set(value As Integer)
            _boxes = value
        End Set
        Get
            Return _boxes
        End Get
    End Property
    Property shipping_method As String
        Set(value As String)
            _shipping_method = value
        End Set
        Get
            Return _shipping_method
        End Get
    End Property
    Property shipping_address As String
        Set(value As String)
            _shipping_address = value
        End Set
        Get
            Return _shipping_address
        End Get
    End Property
    Property operator_id As Integer
        Set(value As Integer)
            _operator_id = value
        End Set
        Get
            Return _operator_id
        End Get
    End Property
    Property sale_status As Integer
        Set(value As Integer)
            _sale_status = value
        End Set
        Get
            Return _sale_status
        End Get
    End Property
    Property total_tracked_products As Integer
        Set(value As Integer)
            _total_tracked_products = value
        End Set
        Get
            Return _total_tracked_products
        End Get
    End Property
    Property total_products As Integer
        Set(value As Integer)
            _total_products = value
        End Set
        Get
            Return _total_products
        End Get
    End Property
    Property total_recorded_serials As Integer
        Set(value As Integer)
            _total_recorded_serials = value
        End Set
        Get
            Return _total_recorded_serials
        End Get
    End Property
    ''' <summary>
    ''' Starts as an empty string. It is exposed only through the read-only _order_message property
    ''' below, so outside code can read it but not set it.
    ''' </summary>
    Protected __order_message As String = ""
    Protected _external_id As Integer
    Public ReadOnly Property _order_message As String
        Get
            Return __order_message
        End Get
    End Property



#Region "BASIC TABLE SETTINGS"
    ''' <summary>
    ''' The prefixed table name is passed both as the table name and as the input table, with "id"
    ''' as the index field. Loading and storing therefore work on the same table.
    ''' </summary>
    Sub New()
        MYBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_dispatch",
                   "id",
                   VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_dispatch",
                   Nothing)
    End Sub

    ''' <summary>
    ''' Standard call to load a record
    ''' </summary>
    ''' <param name="RecordID">Double. Record ID number (normally the primary key) to be loaded.</param>
    ''' <remarks>Optional parameter, delete if not required.</remarks>
    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional UserID As String = "")
        'IMPORTANT - the userid parameter is NOT implemented at the moment. 
        'so if it is used then code has to be added to secure the user records       
        Try
            ' The bare Throw rethrows the same exception with its stack trace intact, so a caller
            ' sees the base Load failure unchanged.
            Call MyBase.Load(RecordID)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Overrides Function Remove() As Boolean
        ' The helper object shares this record's open connection and is pointed at this dispatch's
        ' sale_id, which RemoveOrphans uses in its WHERE clause.
        Dim serial As New VM2_Sale_Serial With {._ConnectedDatabase = Me._ConnectedDatabase,
                                               .saleid = _sale_id}
        ' With "0" as the only valid id, RemoveOrphans deletes every serial row whose saleid
        ' equals this sale_id. Only a row with id 0 would survive.
        serial.RemoveOrphans("0")

        ' The dispatch row is deleted only after its serials, so the serial rows are already gone
        ' by the time the base Remove reports its result.
        Return MyBase.Remove()
    End Function

    Public Function GetRecords() As ADODB.Recordset
        Const METHOD_NAME As String = CLASS_NAME & "GetRecords"
        Dim sSQL As String
        ' _FIELD_HEADER_START and _FIELD_HEADER_END are wrapped around the table and index names.
        ' The rows come back in primary-key order.
        sSQL = "SELECT * FROM " & _FIELD_HEADER_START & _INPUT_TABLE & _FIELD_HEADER_END & " ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END & ";"
        Return GetRecordset(sSQL)
    End Function

    ''' <summary>
    ''' Looks up the primary key of a dispatch by sale id or invoice number. A positive SaleID wins,
    ''' and InvoiceNumber is used only when SaleID is 0 or negative.
    ''' </summary>
    Public Function GetRecordID(Optional ByVal SaleID As Integer = 0,
                                Optional ByVal InvoiceNumber As String = "") As Integer
        Const METHOD_NAME As String = CLASS_NAME & "GetRecordID"
        Dim sKeyField As String
        Dim sSQL As String
        Dim rsData As ADODB.Recordset

        Try


            If SaleID > 0 Then
                sKeyField = "sale_id"
                ' The sale id is compared as a quoted string, for example WHERE sale_id = '1042'.
                sSQL = "SELECT id FROM " & _FIELD_HEADER_START & _INPUT_TABLE & _FIELD_HEADER_END & " WHERE " & sKeyField & " = '" & SaleID.ToString & "';"
            ElseIf Not InvoiceNumber = "" Then
                sKeyField = "invoicenumber"
                ' Backslashes are doubled and single quotes are doubled before the value is placed
                ' inside quotes. For example, O'Neil\7 becomes O''Neil\\7.
                sSQL = "SELECT id FROM " & _FIELD_HEADER_START & _INPUT_TABLE & _FIELD_HEADER_END & " WHERE `" & sKeyField & "` = '" & Replace(Replace(InvoiceNumber, "\", "\\"), "'", "''") & "';"
            Else
                ' With neither key supplied, no query runs and 0 comes back.
                Return 0
            End If

            rsData = GetRecordset(sSQL)

            If Not rsData.EOF Then
                ' Only the first matching row is used. If several dispatches share an invoice
                ' number, the one returned is whichever the database sends first.
                Return rsData.Fields("id").Value
            Else
                Return 0
            End If
        Catch ex As Exception
            ' Any failure also yields 0, so a caller cannot tell "not found" from "query failed"
            ' by the result.
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Saves the record through the base Store after normalising both nullable dates. Any exception
    ''' is turned into a False result.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False,
                                    Optional ByVal SpecifiedKeyValue As String = "",
                                    Optional ByVal SkipLogging As Boolean = False) As Boolean
        Dim bolResult As Boolean
        Try
            ' The normalised values are written back into the fields, so the object still holds
            ' them after Store returns.
            _sale_date = clCommon.MYSQLDate(_sale_date)
            _dispatch_date = clCommon.MYSQLDate(_dispatch_date)

            ' The base result is returned unchanged. Whether this was an insert or an update is
            ' decided there from the duplicate and key arguments.
            bolResult = MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue)

            Return bolResult
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns one row per dispatch for the email screens, with a serial count and the card's extra
    ''' emails. sCriteria is pasted between the joins and GROUP BY, so it must carry its own WHERE
    ''' keyword and a trailing space. sLimit is appended as given, for example "LIMIT 50".
    ''' </summary>
    Public Function GetEmailRecords(ByVal sCriteria As String, Optional ByVal sOrdering As String = " ORDER BY InvoiceNumber DESC ", Optional ByVal sLimit As String = "") As DataTable
        Const METHOD_NAME As String = CLASS_NAME & "GetEmailRecords"
        Dim tbSearchResults As DataTable
        Dim sSQL As String
        Try


            ' Because of the LEFT JOIN, a dispatch with no serials still yields one joined row
            ' with a NULL SerialTable.id. The IF then reports 0 instead of COUNT(1)'s 1. A
            ' dispatch with three serial rows reports 3.
            sSQL = "SELECT EmailTable . * , IF(SerialTable.id > 0, COUNT(1), 0) AS SerialCount, " &
                "x.extra_emails as card_extra_emails " &
                "FROM `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_dispatch` AS EmailTable LEFT JOIN `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_serial` AS SerialTable ON EmailTable.sale_id = SerialTable.saleid " &
                "LEFT JOIN `" & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_card_extra_email` AS x ON x.cardrecordid = EmailTable.cardrecordid  " &
                sCriteria &
                "GROUP BY EmailTable.`sale_id`  " &
                sOrdering & " " & sLimit

            ' Nothing is returned on any error, so callers must check for Nothing before reading
            ' Rows.
            tbSearchResults = GetDataTable(sSQL)
            Return tbSearchResults
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds dispatches that have a serial containing the given text anywhere in serial_no.
    ''' sCriteria follows the WHERE condition directly, so it must begin with AND or OR.
    ''' </summary>
    Public Function SearchBySerial(ByVal sSerialNumber As String, Optional ByVal sCriteria As String = "") As ADODB.Recordset
        Const METHOD_NAME As String = CLASS_NAME & "SearchBySerial"
        Dim sSQL As String
        Try

            ' The inner JOIN drops dispatches without serials. A dispatch appears once for each of
            ' its serials that matches, so two matching serials give two rows.
            sSQL = "SELECT Dispatch.*, saleid FROM " & _FIELD_HEADER_START & _INPUT_TABLE & _FIELD_HEADER_END & " AS Dispatch " &
                    " JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_serial AS SerialTable ON Dispatch.sale_id = SerialTable.saleid " &
                    " WHERE serial_no LIKE '%" & clCommon.MYSQLText(sSerialNumber) & "%' " & sCriteria & " " &
                    " ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END & ";"

            Dim rsDispatchSearch As ADODB.Recordset
            rsDispatchSearch = GetRecordset(sSQL)

            Return rsDispatchSearch
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The parameter is named sSerialNumber, but it is matched as a substring of courier_tracking
    ''' on the dispatch table alone.
    ''' </summary>
    Public Function SearchByCourier(ByVal sSerialNumber As String, Optional ByVal sCriteria As String = "") As ADODB.Recordset
        Const METHOD_NAME As String = CLASS_NAME & "SearchByCourier"
        Dim sSQL As String
        Try

            ' sale_id is aliased as saleid so the result has the same extra column name as
            ' SearchBySerial, and the two recordsets can be read by the same code.
            sSQL = "SELECT Dispatch.*, sale_id as saleid FROM " & _FIELD_HEADER_START & _INPUT_TABLE & _FIELD_HEADER_END & " AS Dispatch " &
                    " WHERE courier_tracking LIKE '%" & clCommon.MYSQLText(sSerialNumber) & "%' " & sCriteria & " " &
                    " ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END & ";"

            Dim rsDispatchSearch As ADODB.Recordset
            rsDispatchSearch = GetRecordset(sSQL)

            Return rsDispatchSearch
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    Public Function CacheInvoice(Optional ByVal sInvoiceNumber As String = "", Optional ByVal iSaleID As Integer = 0) As Boolean
    End Function

    Public Function GetInvoiceNumbers() As DataTable
        Const METHOD_NAME As String = CLASS_NAME & "GetInvoiceNumbers"
        Dim sSQL As String
        Try

            ' SafeName is applied to the table name. DISTINCT leaves one row per invoice number,
            ' sorted ascending.
            sSQL = "SELECT DISTINCT InvoiceNumber FROM " & SafeName(_INPUT_TABLE) & " ORDER BY InvoiceNumber;"
            Return GetDataTable(sSQL)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' True when the given sale is the lowest sale_id recorded for the card. Either argument left
    ''' at 0 is taken from the loaded record.
    ''' </summary>
    Public Function isFirstOrder(Optional ByVal isaleid As Integer = 0, Optional ByVal iCardID As Integer = 0) As Boolean
        Const METHOD_NAME As String = CLASS_NAME & "isFirstOrder"
        Dim sSQL As String
        Dim tbResult As DataTable
        Try

            ' Me.sale_id is a String, converted implicitly. A non-numeric value throws, which the
            ' Catch turns into False.
            If isaleid = 0 Then isaleid = Me.sale_id
            If iCardID = 0 Then iCardID = Me.cardrecordid

            ' CLng makes the product a Long so two large ids cannot overflow Integer. When either
            ' id is 0 there is nothing to compare, and the sale counts as a first order.
            If CLng(isaleid) * iCardID > 0 Then
                ' Worked example: card 12 has dispatches with sale ids 100 and 105. MIN gives 100,
                ' so asking about 105 returns False and asking about 100 returns True.
                sSQL = "SELECT MIN(sale_id) AS FirstSale FROM " & SafeName(_INPUT_TABLE) & " WHERE cardrecordid = " & iCardID & ";"
                tbResult = GetDataTable(sSQL)
                ' An aggregate without GROUP BY returns a single row even when the card has no
                ' dispatches. The NULL check below is what handles that case.
                If tbResult.Rows.Count >= 1 Then
                    If IsDBNull(tbResult.Rows(0)("FirstSale")) Then Return True
                    ' A card with no rows yields NULL FirstSale, which the line above treats as a
                    ' first order.
                    Return tbResult.Rows(0)("FirstSale") = isaleid
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            ' An error reports "not a first order", unlike the zero-id cases above, which report
            ' True.
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Builds a readable report from the dupinvoice source, one line per invoice with its record
    ''' count in brackets. The name is used without the table prefix.
    ''' </summary>
    Public Function getDuplicateDispatches() As String
        Const METHOD_NAME As String = CLASS_NAME & "getDuplicateDispatches"
        Dim sSQL As String
        Dim sResult As String
        Dim tbResult As DataTable
        Try


            ' The rows are ordered by reccount and then by invoice number, which fixes the order
            ' of lines in the report.
            sSQL = "SELECT * FROM dupinvoice ORDER BY reccount, invoicenumber"
            tbResult = GetDataTable(sSQL)
            If tbResult.Rows.Count > 0 Then
                sResult = "The following " & tbResult.Rows.Count & " invoices have multiple conflicting dispatch entries:"
                For Each invoice As DataRow In tbResult.Rows
                    sResult &= vbCrLf & invoice("InvoiceNumber").ToString & " (" & invoice("reccount").ToString & ")"
                Next

                Return sResult
            Else
                ' An empty string means no duplicates were found.
                Return ""
            End If
        Catch ex As Exception
            ' Errors come back as message text, so a non-empty result can be either the duplicate
            ' list or a failure message.
            Return "Unhandled error getting duplicate dispatches, " & ex.Message
        End Try


    End Function

    ''' <summary>
    ''' Handles an invoice number held by two dispatches that carry the same serials. The serial
    ''' rows of the lower sale id are deleted, and the other sale's serials stay.
    ''' </summary>
    Public Function RemoveSerialsWhereDuplicated(ByVal sInvoiceNumber As String) As Boolean
        Const METHOD_NAME As String = CLASS_NAME & "RemoveSerialsWhereDuplicated"
        Dim sSQL As String
        Dim tbResult As DataTable
        Try

            ' Each dispatch on the invoice that has serials becomes one row. GROUP_CONCAT joins
            ' its serial numbers with ", ", for example "A1, A2".
            sSQL = "SELECT s.saleid, GROUP_CONCAT(serial_no SEPARATOR ', ') as AllSerials " &
                " FROM " & _INPUT_TABLE & " AS d JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_serial AS s ON d.sale_id = s.saleid" &
                " WHERE d.invoicenumber = '" & Replace(Replace(sInvoiceNumber, "\", "\\"), "'", "''") & "' GROUP BY s.saleid ORDER BY saleid;"
            tbResult = GetDataTable(sSQL)

            ' Deletion happens only for exactly two sale ids with identical trimmed lists. For
            ' example, sales 501 and 502 both listing "A1, A2" delete the serials of 501. One,
            ' three or more sales, or differing lists, change nothing.
            If tbResult.Rows.Count = 2 AndAlso tbResult.Rows(0)("AllSerials").trim = tbResult.Rows(1)("AllSerials").trim Then
                ' Rows(0) is the lower saleid because of the ORDER BY saleid above.
                sSQL = "DELETE FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_serial WHERE saleid = " & tbResult.Rows(0)("saleid") & ";"

                ExecuteSQL(sSQL)
            End If
            ' True only means no exception occurred. It is returned whether or not anything was
            ' deleted.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '19/10/2012 - v5.9.48
    Public Function GetCashOrderEmail(ByVal sInvoiceNumber As String, ByRef cmbEmail As Windows.Forms.ComboBox) As Boolean
        Const METHOD_NAME As String = CLASS_NAME & "RecordCashSale"

        Dim sSQL As String
        Dim tbResults As DataTable
        Try

            ' Right(…, 7) takes the last seven characters as the order id, so "INV0001234" looks
            ' up "0001234". A shorter string is used whole. Only the 'BT' address row of that
            ' order is read.
            sSQL = "SELECT email FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_order_userinfos AS u " & _
                " WHERE address_type = 'BT' AND virtuemart_order_id = '" + Replace(Replace(Right(sInvoiceNumber, 7), "\", "\\"), "'", "''") + "';"
            tbResults = GetDataTable(sSQL)
            ' The combo box text is set only when exactly one email matches. With none or several
            ' it keeps its current text.
            If tbResults.Rows.Count = 1 Then
                cmbEmail.Text = tbResults.Rows(0)("email").ToString.Trim()
            End If
            ' True is returned whether or not an email was found. False means an exception
            ' occurred.
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

#End Region

End Class

''' <summary>
''' Maps one row of the prefixed us_sale_serial table, one serial number recorded against a sale
''' line. A row is identified either by id or by the four values saleid, lineid, myob_linenumber and
''' line_offset_id, which Store uses to find an existing row.
''' </summary>
Public Class VM2_Sale_Serial
    Inherits MYSQL_Table
    Protected Const CLASS_NAME As String = "VM2_Sale_Serial."
    ''' <summary>
    ''' Held as a String. Store treats it as new when it is Nothing or does not convert to a number
    ''' greater than zero.
    ''' </summary>
    Protected _id As String
    Protected _saleid As String
    Protected _lineid As String
    Protected _myob_linenumber As Integer
    Protected _line_offset_id As Integer
    Protected _qty As Integer
    Protected _sku As String
    Protected _description As String
    Protected _serial_no As String
    Protected _extra_info As String

    Property id As String
        Set(value As String)
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    Property saleid As String
        Set(value As String)
            _saleid = value
        End Set
        Get
            Return _saleid
        End Get
    End Property
    Property lineid As String
        Set(value As String)
            _lineid = value
        End Set
        Get
            Return _lineid
        End Get
    End Property
    Property myob_linenumber As Integer
        Set(value As Integer)
            _myob_linenumber = value
        End Set
        Get
            Return _myob_linenumber
        End Get
    End Property
    Property line_offset_id As Integer
        Set(value As Integer)
            _line_offset_id = value
        End Set
        Get
            Return _line_offset_id
        End Get
    End Property
    Property qty As Integer
        Set(value As Integer)
            _qty = value
        End Set
        Get
            Return _qty
        End Get
    End Property
    Property sku As String
        Set(value As String)
            _sku = value
        End Set
        Get
            Return _sku
        End Get
    End Property
    Property description As String
        Set(value As String)
            _description = value
        End Set
        Get
            Return _description
        End Get
    End Property
    Property serial_no As String
        Set(value As String)
            _serial_no = value
        End Set
        Get
            Return _serial_no
        End Get
    End Property
    Property extra_info As String
        Set(value As String)
            _extra_info = value
        End Set
        Get
            Return _extra_info
        End Get
    End Property
#Region "BASIC TABLE SETTINGS"
    ''' <summary>
    ''' The same prefixed table serves as both input and output, so CheckOrphans, which reads
    ''' _INPUT_TABLE, and RemoveOrphans, which deletes from _OUTPUT_TABLE, act on one table.
    ''' </summary>
    Sub New()
        MYBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_serial",
                   "id",
                   VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_serial",
                   Nothing)
    End Sub
    ''' <summary>
    ''' Standard call to load a record
    ''' </summary>
    ''' <param name="RecordID">Double. Record ID number (normally the primary key) to be loaded.</param>
    ''' <remarks>Optional parameter, delete if not required.</remarks>
    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional UserID As String = "")
        'IMPORTANT - the userid parameter is NOT implemented at the moment. 
        'so if it is used then code has to be added to secure the user records       
        Call MyBase.Load(RecordID)
    End Sub

    Public Function GetRecords() As ADODB.Recordset
        Const METHOD_NAME As String = CLASS_NAME & "GetRecords"
        Dim sSQL As String
        sSQL = "SELECT * FROM " & _FIELD_HEADER_START & _INPUT_TABLE & _FIELD_HEADER_END & " ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END & ";"
        Return GetRecordset(sSQL)
    End Function

    ''' <summary>
    ''' Finds the id of the serial row with the given four-part key. All four values must be
    ''' supplied, because a zero in any one of them returns 0 without a query.
    ''' </summary>
    Public Function GetRecordID(ByVal isaleid As Double, ByVal ilineid As Double, ByVal imyob_linenumber As Double, ByVal iline_offset_id As Double) As Double
        Const METHOD_NAME As String = CLASS_NAME & "GetRecordID"
        Dim sCriteria As String
        Dim sSQL As String
        Dim rsData As ADODB.Recordset
        Try


            ' The product is positive only when all four values are non-zero and an even number of
            ' them are negative, so a zero in any position stops the lookup.
            If isaleid * ilineid * imyob_linenumber * iline_offset_id > 0 Then
                ' Each Double is written through ToString and quoted, so a sale id of 17 is
                ' compared as saleid = '17'.
                sCriteria = "saleid = '" & isaleid.ToString & "' " &
                  " AND lineid = '" & ilineid.ToString & "' " &
                  " AND myob_linenumber 	 = '" & imyob_linenumber.ToString & "' " &
                  " AND line_offset_id = '" & iline_offset_id.ToString & "'"
            Else
                Return 0
            End If

            sSQL = "SELECT id FROM " & _FIELD_HEADER_START & _INPUT_TABLE & _FIELD_HEADER_END & " WHERE " & sCriteria & ";"

            rsData = GetRecordset(sSQL)

            ' Only the first match is used when several rows share the same key.
            If Not rsData.EOF Then
                Return rsData.Fields("id").Value
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Before saving, a record without a positive id is matched to an existing row by its four-part
    ''' key. The base Store then receives that row's id instead of treating the record as new.
    ''' </summary>
    Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
        Try
            Dim IsNewRecord As Boolean = False
            ' A Nothing id means the object was never loaded or assigned a key.
            If IsNothing(_id) Then
                IsNewRecord = True
            Else
                ' CDbl throws on an empty or non-numeric id string, and the Catch below then
                ' returns False without saving.
                IsNewRecord = Not CDbl(_id) > 0
            End If
            If IsNewRecord Then
                ' The String fields are converted implicitly to the Double parameters. When no row
                ' matches, _id becomes "0" and the record stays new for the base Store.
                _id = GetRecordID(_saleid, _lineid, _myob_linenumber, _line_offset_id)
            End If
            Return MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Lists serial rows whose saleid matches no dispatch sale_id. An empty string means there are
    ''' none.
    ''' </summary>
    Public Function CheckOrphans() As String
        Const METHOD_NAME As String = CLASS_NAME & "CheckOrphans"
        Dim sResult As String
        Dim sSQL As String
        Dim tbResultSet As DataTable
        Try


            sResult = ""
            ' The subquery reads the prefixed dispatch table directly, so a dispatch removed
            ' elsewhere leaves its serials listed here.
            sSQL = "SELECT * FROM " & _INPUT_TABLE & " WHERE saleid NOT IN (SELECT sale_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_dispatch);"

            tbResultSet = GetDataTable(sSQL)
            If tbResultSet.Rows.Count > 0 Then
                sResult = "The following " & tbResultSet.Rows.Count & " item serials are orphans and are not connected to a dispatch:"
                For Each myRow As DataRow In tbResultSet.Rows
                    ' Each line reads "sku - serial [id/saleid]", for example "AB12 - SN998
                    ' [40/1042]".
                    sResult &= vbCrLf & myRow("sku").ToString & " - " & myRow("serial_no") & " [" & myRow("id") & "/" & myRow("saleid") & "]"
                Next
                Return sResult
            Else
                Return ""
            End If

        Catch ex As Exception
            ' A failure also returns text, so a non-empty result can mean orphans found or an
            ' error.
            Return "Unhandled error checking orphans, " + vbCrLf & ex.Message
        End Try


    End Function
    ''' <summary>
    ''' Has two modes. With no argument it deletes every serial row not linked to any dispatch. With
    ''' a comma-separated id list such as "12,15", it deletes this object's saleid rows whose id is
    ''' not listed.
    ''' </summary>
    Public Function RemoveOrphans(Optional ByVal sValidIDs As String = "") As Boolean
        Const METHOD_NAME As String = CLASS_NAME & "RemoveOrphans"
        Dim bolResults As Boolean
        Dim sSQL As String
        Try


            sSQL = ""
            ' This branch ignores the object's own saleid and clears orphans across the whole
            ' table.
            If sValidIDs = "" Then
                sSQL = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE saleid NOT IN (SELECT sale_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_sale_dispatch);"
            Else
                ' The id list is placed inside NOT IN as given, and saleid is written without
                ' quotes. VM2_Sale_Dispatch.Remove passes "0" here to clear all serials of one
                ' sale.
                sSQL = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE saleid = " & saleid & " AND id NOT IN (" & sValidIDs & ");"
            End If

            bolResults = ExecuteSQL(sSQL)
            Return bolResults
        Catch ex As Exception
            ' Errors are shown in a message box before returning False, so this call needs an
            ' interactive session to report failures.
            MsgBox("Unhandled error in remove orphans, " & ex.Message)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Deletes the serial rows of one sale, optionally limited to one SKU, so the items can be
    ''' recorded again. A sale id of 0 or less deletes nothing and returns False.
    ''' </summary>
    Public Function ResetInvoiceItems(ByVal iSaleID As Integer, Optional ByVal sSKU As String = "") As Boolean
        Const METHOD_NAME As String = CLASS_NAME & "ClearItems"
        Dim sSQL As String
        Try


            ' The SKU is escaped the same way as invoice numbers elsewhere and becomes an extra
            ' AND condition. An empty SKU clears every item of the sale.
            If Not sSKU = "" Then sSKU = " AND `sku` = '" & Replace(Replace(sSKU, "\", "\\"), "'", "''") & "' "
            If iSaleID > 0 Then
                ' The sale id is written quoted, so a sale of 1042 is matched as saleid = '1042'.
                sSQL = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE saleid = '" & CStr(iSaleID) & "' " & sSKU & " ;"
                Return ExecuteSQL(sSQL)
            Else
                ' Any exception is swallowed by the empty Catch, and the function then returns
                ' False, the default for Boolean.
                Return False
            End If
        Catch ex As Exception

        End Try

    End Function

#End Region


End Class


''' <summary>
''' Maps the VirtueMart states table, keyed by virtuemart_state_id. getID resolves a state name to
''' its id.
''' </summary>
Public Class VM2_States
    Inherits vmTable
    Protected Const CLASS_NAME As String = "VM2_States."
    Protected _virtuemart_state_id As Integer
    Protected _virtuemart_vendor_id As Integer
    Protected _virtuemart_country_id As Integer
    Protected _virtuemart_worldzone_id As Integer
    Protected _state_name As String
    Protected _state_3_code As String
    Protected _state_2_code As String
    Protected _ordering As Integer
    Protected _shared As String
    Protected _published As Integer
    Protected _created_on As Date?
    Protected _created_by As Integer
    Protected _modified_on As Date?
    Protected _modified_by As Integer
    Protected _locked_on As Date?
    Protected _locked_by As Integer

    Property virtuemart_state_id As Integer
        Set(value As Integer)
            _virtuemart_state_id = value
        End Set
        Get
            Return _virtuemart_state_id
        End Get
    End Property
    Property virtuemart_vendor_id As Integer
        Set(value As Integer)
            _virtuemart_vendor_id = value
        End Set
        Get
            Return _virtuemart_vendor_id
        End Get
    End Property
    Property virtuemart_country_id As Integer
        Set(value As Integer)
            _virtuemart_country_id = value
        End Set
        Get
            Return _virtuemart_country_id
        End Get
    End Property
    Property virtuemart_worldzone_id As Integer
        Set(value As Integer)
            _virtuemart_worldzone_id = value
        End Set
        Get
            Return _virtuemart_worldzone_id
        End Get
    End Property
    Property state_name As String
        Set(value As String)
            _state_name = value
        End Set
        Get
            Return _state_name
        End Get
    End Property
    Property state_3_code As String
        Set(value As String)
            _state_3_code = value
        End Set
        Get
            Return _state_3_code
        End Get
    End Property
    Property state_2_code As String
        Set(value As String)
            _state_2_code = value
        End Set
        Get
            Return _state_2_code
        End Get
    End Property
    Property ordering As Integer
        Set(value As Integer)
            _ordering = value
        End Set
        Get
            Return _ordering
        End Get
    End Property
    Property published As Integer
        Set(value As Integer)
            _published = value
        End Set
        Get
            Return _published
        End Get
    End Property
    Property created_on As Date?
        Set(value As Date?)
            _created_on = value
        End Set
        Get
            Return _created_on
        End Get
    End Property
    Property created_by As Integer
        Set(value As Integer)
            _created_by = value
        End Set
        Get
            Return _created_by
        End Get
    End Property
    Property modified_on As Date?
        Set(value As Date?)
            _modified_on = value
        End Set
        Get
            Return _modified_on
        End Get
    End Property
    Property modified_by As Integer
        Set(value As Integer)
            _modified_by = value
        End Set
        Get
            Return _modified_by
        End Get
    End Property
    Property locked_on As Date?
        Set(value As Date?)
            _locked_on = value
        End Set
        Get
            Return _locked_on
        End Get
    End Property
    Property locked_by As Integer
        Set(value As Integer)
            _locked_by = value
        End Set
        Get
            Return _locked_by
        End Get
    End Property


#Region "BASIC TABLE SETTINGS"
    ''' <summary>
    ''' Whatever the base constructor takes from the literal names, the assignments below replace
    ''' the input and output tables with the name built from the configured prefix.
    ''' </summary>
    Sub New()
        'The MYBase.New Call below is critical to set the source and destination tables before the module is run
        'The first variable is the table name
        'The second variable is the INDEX field (normally the primary key)
        'The third variable is the input table name
        'The fourth variable is the output table name
        MYBase.New(
            "jos_virtuemart_states",
            "virtuemart_state_id",
            "jos_virtuemart_states",
            Nothing)


        'Standard component settings
        _JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix
        _TABLE_HEADER = "virtuemart_"
        _TABLE_NAME = "states"
        ' With that prefix, the result is the prefix followed by "virtuemart_states". Both
        ' directions use this one table.
        _INPUT_TABLE = _JOOMLA_HEADER & _TABLE_HEADER & _TABLE_NAME
        _OUTPUT_TABLE = _INPUT_TABLE

        _INDEX_FIELD = "virtuemart_state_id"
        _TRANSLATION_FIELDS = ""
        ' Each mapping list holds a single empty entry, and _IN_MYOB_FIELD_NAME is left empty, so
        ' no source or destination field mapping is configured.
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")
        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
        _IN_MYOB_FIELD_NAME = ""


    End Sub
#End Region

    ''' <summary>
    ''' Returns the id of the state whose name matches, ignoring case, or 0. sName is used when it
    ''' is non-blank after trimming. Otherwise sNSName is used, and with both blank the query looks
    ''' for an empty state_name.
    ''' </summary>
    Public Function getID(Optional ByVal sName As String = "", Optional ByVal sNSName As String = "") As Integer
        Const METHODNAME As String = CLASS_NAME & "getID"
        Dim sSQL As String
        Dim tbResult As DataTable
        Try

            sSQL = "SELECT " & _INDEX_FIELD & " AS id FROM " & SafeName(_INPUT_TABLE) & " "
            If sName.Trim.Length > 0 Then
                ' LOWER on both sides makes "victoria" match "Victoria". Quotes and backslashes in
                ' the name are doubled first.
                sSQL &= "WHERE LOWER(state_name) = LOWER('" & Replace(Replace(sName.Trim, "\", "\\"), "'", "''") & "')"
            Else
                sSQL &= "WHERE LOWER(state_name) = LOWER('" & Replace(Replace(sNSName.Trim, "\", "\\"), "'", "''") & "')"
            End If

            tbResult = GetDataTable(sSQL)
            If tbResult.Rows.Count > 0 Then
                ' With no ORDER BY, duplicate names resolve to whichever row the database returns
                ' first. Val turns the id into a number, and no match or an error gives 0.
                Return Val(tbResult.Rows(0)("id"))
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try


    End Function
End Class
