' Reads Fairscan order headers and their lines, and turns each header into a generic sale. It also
' writes export status back to the header rows. getItems fetches header rows filtered by the
' caller's criteria and builds a GEBDSale from each row, taking customer identity from the joined
' existing-customer and new-customer tables. It fills each sale's lines through getSalelines,
' which loads the fs_body rows once per instance and filters them by order number. setStatus and
' setExternalID both mark a header row as exported and store its external id. The column aliases
' set in the constructor are the names getItems reads, so the two must change together.
Imports RalleBex.Tables.GenericEntites
Imports PrisaVel
Imports System.Reflection

Namespace Fairscan
    ''' <summary>
    ''' Used in two roles: an instance created to read many orders through getItems, and short-lived
    ''' instances built inside setStatus that carry the values for a single row update.
    ''' </summary>
    Public Class fs_header
        Inherits RalleBex.Tables.ACTable

#Region "Fields"
        Protected _Licensee As Integer
        Protected _DebtorCode As String
        Protected _OrderNbr As String
        Protected _UnitNbr As String
        Protected _CustOrdNbr As String
        Protected _DelivDate As Date?
        Protected _OrderDisc As String
        Protected _BeginDate As Date?
        Protected _BeginTime As Date?
        Protected _ElapsedTim As Integer?
        Protected _EndTime As Date?
        ''' <summary>
        ''' Held as text, although the OrderTotal property exposes Double?. The property converts
        ''' with CDbl and CStr on every access, so the stored text must parse as a number under the
        ''' current culture when it is read.
        ''' </summary>
        Protected _OrderTotal As String
        Protected _RepCode As String
        Protected _DeleteFlag As Boolean?
        Protected _UploadDate As Date?
        Protected _Contact As String
        Protected _Email As Boolean?
        Protected _Fax As Boolean?
        Protected _ChkImport As Boolean?
        Protected _Exported As Boolean?
        Protected _Printed As Boolean?
        Protected _Notes As String
        Protected _Discount As Double?
        ''' <summary>
        ''' Held as text behind a Boolean? property. Setting True stores the text True, which CBool
        ''' parses back on read.
        ''' </summary>
        Protected _CurrentUpload As String
        Protected _SignatureFileName As String
        Protected _PhotoEmailToSend As Boolean?
        Protected _PhotoEmailSent As Boolean?
        Protected _PhotoEmailDate As Date?
        Protected _PhotoEmailDetail As String
        Protected _PhotoEmailError As Boolean?
        Protected _OrderTotalEx As Double?
        Protected _GSTRate As Integer?

        ''' <summary>
        ''' setStatus fills this value, and setExternalID writes the same column directly by SQL.
        ''' </summary>
        Protected _external_id As Integer?

        ''' <summary>
        ''' Every body row, loaded on the first getSalelines call and kept for the life of this
        ''' instance. Later orders are matched in memory, and body rows added after the first load
        ''' are not seen by this instance.
        ''' </summary>
        Private _SalesLineList As DataTable
#End Region

#Region "Properties"
        Public Property Licensee As Integer
            Get
                Return _Licensee
            End Get
            Set(value As Integer)
                _Licensee = value
            End Set
        End Property

        Public Property DebtorCode As String
            Get
                Return _DebtorCode
            End Get
            Set(value As String)
                _DebtorCode = value
            End Set
        End Property

        Public Property OrderNbr As String
            Get
                Return _OrderNbr
            End Get
            Set(value As String)
                _OrderNbr = value
            End Set
        End Property

        Public Property UnitNbr As String
            Get
                Return _UnitNbr
            End Get
            Set(value As String)
                _UnitNbr = value
            End Set
        End Property

        Public Property CustOrdNbr As String
            Get
                Return _CustOrdNbr
            End Get
            Set(value As String)
                _CustOrdNbr = value
            End Set
        End Property

        Public Property DelivDate As Date?
            Get
                Return _DelivDate
            End Get
            Set(value As Date?)
                _DelivDate = value
            End Set
        End Property

        Public Property OrderDisc As String
            Get
                Return _OrderDisc
            End Get
            Set(value As String)
                _OrderDisc = value
            End Set
        End Property

        Public Property BeginDate As Date?
            Get
                Return _BeginDate
            End Get
            Set(value As Date?)
                _BeginDate = value
            End Set
        End Property

        Public Property BeginTime As Date?
            Get
                Return _BeginTime
            End Get
            Set(value As Date?)
                _BeginTime = value
            End Set
        End Property

        Public Property ElapsedTim As Integer?
            Get
                Return _ElapsedTim
            End Get
            Set(value As Integer?)
                _ElapsedTim = value
            End Set
        End Property

        Public Property EndTime As Date?
            Get
                Return _EndTime
            End Get
            Set(value As Date?)
                _EndTime = value
            End Set
        End Property

        Public Property OrderTotal As Double?
            Get
                Return CDbl(_OrderTotal)
            End Get
            Set(value As Double?)
                _OrderTotal = CStr(value)
            End Set
        End Property

        Public Property RepCode As String
            Get
                Return _RepCode
            End Get
            Set(value As String)
                _RepCode = value
            End Set
        End Property

        Public Property DeleteFlag As Boolean?
            Get
                Return _DeleteFlag
            End Get
            Set(value As Boolean?)
                _DeleteFlag = value
            End Set
        End Property

        Public Property UploadDate As Date?
            Get
                Return _UploadDate
            End Get
            Set(value As Date?)
                _UploadDate = value
            End Set
        End Property

        Public Property Contact As String
            Get
                Return _Contact
            End Get
            Set(value As String)
                _Contact = value
            End Set
        End Property

        Public Property Email As Boolean?
            Get
                Return _Email
            End Get
            Set(value As Boolean?)
                _Email = value
            End Set
        End Property

        Public Property Fax As Boolean?
            Get
                Return _Fax
            End Get
            Set(value As Boolean?)
                _Fax = value
            End Set
        End Property

        Public Property ChkImport As Boolean?
            Get
                Return _ChkImport
            End Get
            Set(value As Boolean?)
                _ChkImport = value
            End Set
        End Property

        Public Property Exported As Boolean?
            Get
                Return _Exported
            End Get
            Set(value As Boolean?)
                _Exported = value
            End Set
        End Property

        Public Property Printed As Boolean?
            Get
                Return _Printed
            End Get
            Set(value As Boolean?)
                _Printed = value
            End Set
        End Property

        Public Property Notes As String
            Get
                Return _Notes
            End Get
            Set(value As String)
                _Notes = value
            End Set
        End Property

        Public Property Discount As Double?
            Get
                Return _Discount
            End Get
            Set(value As Double?)
                _Discount = value
            End Set
        End Property

        Public Property CurrentUpload As Boolean?
            Get
                Return CBool(_CurrentUpload)
            End Get
            Set(value As Boolean?)
                _CurrentUpload = value
            End Set
        End Property

        Public Property SignatureFileName As String
            Get
                Return _SignatureFileName
            End Get
            Set(value As String)
                _SignatureFileName = value
            End Set
        End Property

        Public Property PhotoEmailToSend As Boolean?
            Get
                Return _PhotoEmailToSend
            End Get
            Set(value As Boolean?)
                _PhotoEmailToSend = value
            End Set
        End Property

        Public Property PhotoEmailSent As Boolean?
            Get
                Return _PhotoEmailSent
            End Get
            Set(value As Boolean?)
                _PhotoEmailSent = value
            End Set
        End Property

        Public Property PhotoEmailDate As Date?
            Get
                Return _PhotoEmailDate
            End Get
            Set(value As Date?)
                _PhotoEmailDate = value
            End Set
        End Property

        Public Property PhotoEmailDetail As String
            Get
                Return _PhotoEmailDetail
            End Get
            Set(value As String)
                _PhotoEmailDetail = value
            End Set
        End Property

        Public Property PhotoEmailError As Boolean?
            Get
                Return _PhotoEmailError
            End Get
            Set(value As Boolean?)
                _PhotoEmailError = value
            End Set
        End Property

        Public Property OrderTotalEx As Double?
            Get
                Return _OrderTotalEx
            End Get
            Set(value As Double?)
                _OrderTotalEx = value
            End Set
        End Property

        Public Property GSTRate As Integer?
            Get
                Return _GSTRate
            End Get
            Set(value As Integer?)
                _GSTRate = value
            End Set
        End Property


        Public Property external_id As Integer?
            Get
                Return _external_id
            End Get
            Set(ByVal value As Integer?)
                _external_id = value
            End Set
        End Property
#End Region

        Public Sub New()
            MyBase.New("Header", "OrderNbr", "Header", Nothing)
            ' Points the inherited status-field setting at the Exported column, the same column
            ' that setExternalID and setStatus set to True.
            _IN_MYOB_FIELD_NAME = "Exported"
            ' Extra select list that getQuery places after Header.*. getItems reads these aliases
            ' by name. The ExistingCust and NewCust prefixes must match the join aliases in
            ' getQuery.
            _TRANSLATION_FIELDS = "[ExistingCust].external_id as [cust_external_id], [NewCust].external_id as [new_cust_external_id]," &
                "[ExistingCust].shortname as [cust_name], [NewCust].Customer as [new_cust_name], [NewCust].Email as [new_cust_email], [ExistingCust].cardid as [existing_cust_id], [NewCust].new_cust_id "

        End Sub

        ''' <summary>
        ''' Both customer tables are left-joined on DebtorCode, so a header with no matching
        ''' customer still comes back, with nulls in the translated columns. Two tblNewCust rows for
        ''' one debtor code return that header twice. strCriteria and Ordering are appended
        ''' verbatim, so the caller supplies the WHERE and ORDER BY keywords. The parentheses around
        ''' the first join are the form Access-style SQL needs before it can chain a second join.
        ''' </summary>
        Public Overrides Function getQuery(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As String
            Return "SELECT Header.*, " & _TRANSLATION_FIELDS & " FROM (" & Me.SafeName(_INPUT_TABLE) & " LEFT JOIN [DEBTOR DETAILS TABLE] AS [ExistingCust] on [ExistingCust].[AccountCode] = Header.DebtorCode) LEFT JOIN [tblNewCust] AS [NewCust] on [NewCust].[DebtorCode] = [Header].[DebtorCode] " &
                strCriteria & " " & Ordering & ";"
        End Function

        ''' <summary>
        ''' Any failure, including a row that will not load, stops the whole run. The exception is
        ''' rewrapped with a Fairscan prefix, and no partial list is returned.
        ''' </summary>
        Public Function getItems(ByVal oParams As RalleBex.GESaleParams, ByRef _LogErrors As RalleBex.clsErrorLogging) As List(Of RalleBex.Tables.GenericEntites.GESale)
            Try
                Dim lsls As New List(Of RalleBex.Tables.GenericEntites.GESale)

                ' A null table counts as failure. An empty table just yields an empty list.
                Dim nDT As DataTable = GetDataRecords(oParams.getSQLCriteria, "", True)
                'Check we have data
                If IsNothing(nDT) Then
                    Throw New Exception("Unable to get Sales from BizData, no dataset returned")
                End If

                For Each nrow As DataRow In nDT.Rows
                    Dim rsl As New GEBDSale
                    If rsl.LoadDataRow(nrow) Then
                        With rsl
                            'check that we have at least an identifier
                            If IsNothing(.document_number) Then .document_number = getDBValue(nrow("OrderNbr"))
                            ' A fresh customer entity for each sale. Its external id is taken from
                            ' the new-customer row first and then replaced by the
                            ' existing-customer value when both are present, so an existing
                            ' customer wins.
                            .customer_entity = New RalleBex.Tables.GenericEntites.GECustomerEntity
                            If nrow.Table.Columns.Contains("new_cust_external_id") AndAlso getDBValue(nrow("new_cust_external_id")) <> "" Then
                                .customer_entity.external_id = getDBValue(nrow("new_cust_external_id"))
                            End If
                            If nrow.Table.Columns.Contains("cust_external_id") AndAlso getDBValue(nrow("cust_external_id")) <> "" Then
                                .customer_entity.external_id = getDBValue(nrow("cust_external_id"))
                            End If
                            ' The debtor code becomes the internal id whichever customer table
                            ' matched.
                            .customer_entity.internal_id = getDBValue(nrow("DebtorCode"))
                            If getDBValue(nrow("existing_cust_id")) <> "" Then .customer_entity.entity_number = getDBValue(nrow("existing_cust_id"))
                            ' A positive new_cust_id overrides the existing card id with the
                            ' caller's Header prefix plus the id padded to seven digits. For
                            ' example, prefix FS and id 42 give FS0000042. Right keeps only the
                            ' last seven characters, so an eight-digit id loses its first digit.
                            ' Unlike the columns checked with Contains, existing_cust_id and
                            ' new_cust_id must be present in the result.
                            If Val(getDBValue(nrow("new_cust_id"))) > 0 Then .customer_entity.entity_number = oParams.Header & Right("00000000" & getDBValue(nrow("new_cust_id")), 7)
                            ' The document number is always rebuilt this way from OrderNbr,
                            ' replacing any value set earlier. Order 1234 under prefix FS becomes
                            ' FS0001234.
                            .document_number = oParams.Header & Right("00000000" & getDBValue(nrow("OrderNbr")), 7)

                            ' OrderTotal is taken as stored. The line totals computed by
                            ' getSalelines are not checked against it.
                            If nrow.Table.Columns.Contains("OrderTotal") Then .sale_inclusive_total = nrow("OrderTotal")

                            ' internal_id comes from the order-number mapping in GEBDSale, so it
                            ' must convert to Integer. A null GSTRate cannot convert to Double and
                            ' aborts the run.
                            .item_list = getSalelines(CInt(rsl.internal_id), CDbl(nrow("GSTRate")))
                            .sale_comment = getDBValue(nrow("Notes"))
                            .sale_memo = "Fairscan Sale; "
                            ' When a debtor code matches both customer tables, both names are
                            ' appended one after the other following the fixed prefix.
                            If nrow.Table.Columns.Contains("new_cust_name") AndAlso getDBValue(nrow("new_cust_name")) <> "" Then .sale_memo &= getDBValue(nrow("new_cust_name"))
                            If nrow.Table.Columns.Contains("cust_name") AndAlso getDBValue(nrow("cust_name")) <> "" Then .sale_memo &= getDBValue(nrow("cust_name"))
                            .sale_date = nrow("BeginDate")
                            ' Abs turns a true flag, which converts to -1, into status 1. A false
                            ' flag gives 0.
                            .sale_status_id = Math.Abs(Val(nrow("Exported")))

                        End With

                        'Add to the sales list
                        lsls.Add(rsl)
                    Else
                        'Throw an error
                        Throw New Exception("Unable to load Sale from Datarow")
                    End If
                    ' DoEvents lets the Windows Forms message loop run between rows so the
                    ' interface keeps responding during long loads. It also means UI events can
                    ' run in the middle of this loop.
                    System.Windows.Forms.Application.DoEvents()
                Next
                Return lsls
            Catch Ex As Exception
                Throw New Exception("Unable to get Sales from Fairscan, " & Ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the lines whose OrderNbr equals iOrderID, with totals derived from price,
        ''' quantity, discount and the header's tax rate. iTaxRate is a percentage, so 10 means ten
        ''' percent. An order with no lines returns an empty list.
        ''' </summary>
        Protected Function getSalelines(ByVal iOrderID As Integer, ByVal iTaxRate As Double) As List(Of RalleBex.Tables.GenericEntites.GESaleItem)
            Try
                Dim lsls As New List(Of RalleBex.Tables.GenericEntites.GESaleItem)

                Dim _SalesLineTable As New fs_body
                ' The line table shares this header's connection instead of opening its own.
                _SalesLineTable._ConnectedDatabase = Me._ConnectedDatabase
                ' With empty criteria every body row is fetched, and matching by order happens in
                ' the loop below. A null result leaves the cache empty, so the next call tries
                ' again.
                If IsNothing(_SalesLineList) Then _SalesLineList = _SalesLineTable.GetDataRecords("", "", True)
                If Not IsNothing(_SalesLineList) Then
                    For Each nrow As DataRow In _SalesLineList.Rows
                        ' The comparison is late-bound, so if the column holds text, a value such
                        ' as 0012 still matches order 12.
                        If nrow("OrderNbr") = iOrderID Then
                            Dim rsl As New RalleBex.Tables.GenericEntites.GESaleItem
                            With rsl
                                ' Any column missing from the body table leaves that item property
                                ' at its default.
                                If nrow.Table.Columns.Contains("ModDesc") Then .item_name = nrow("ModDesc")
                                If nrow.Table.Columns.Contains("StockCode") Then .sku = nrow("StockCode")
                                If nrow.Table.Columns.Contains("Quantity") Then .quantity = Val(nrow("Quantity"))
                                If nrow.Table.Columns.Contains("Price") Then .tax_exclusive_price = Val(nrow("Price"))
                                ' Discount is stored as a percentage, so 20 becomes 0.2 here.
                                If nrow.Table.Columns.Contains("Discount") Then .discount = Val(nrow("Discount")) / 100

                                'Set the Exclusive total
                                .tax_exclusive_total = .tax_exclusive_price * .quantity * (1 - .discount)

                                'Set the Inclusive total
                                .tax_inclusive_total = .tax_exclusive_total * (1 + iTaxRate / 100)

                                'Set the Inclusive price
                                If .quantity <> 0 Then
                                    ' This gives the undiscounted unit price including tax. For
                                    ' example, price 10, quantity 3, discount 20% and tax 10% give
                                    ' an exclusive total of 24, an inclusive total of 26.4 and an
                                    ' inclusive price of 11. A 100% discount still gives the
                                    ' undiscounted price. With quantity zero, the inclusive price is left unset.
                                    .tax_inclusive_price = .tax_exclusive_price * (1 + iTaxRate / 100)
                                End If
                            End With
                            'Add to the sales list
                            lsls.Add(rsl)
                        End If
                    Next nrow
                End If

                Return lsls

            Catch ex As Exception
                ' The error carries the order number and is then rewrapped again by getItems.
                Throw New Exception("Unable to get load Sale Lines from Order " & iOrderID & ", " & ex.Message)
            End Try

        End Function
        ''' <summary>
        ''' Writes the external id and sets Exported in one UPDATE against the output table,
        ''' matching on order number as text. Both values go through AccessText before being placed
        ''' inside quotes. Returns the ExecuteSQL result, and any exception becomes False instead of
        ''' propagating, so callers must check the return value.
        ''' </summary>
        Public Overridable Function setExternalID(ByVal sOrderNumber As String, ByVal sExternalID As String) As Boolean
            Try
                Dim SQLStr As String = "UPDATE " & Me.SafeName(_OUTPUT_TABLE) &
                                       " SET external_id = '" & modUnifiedMagento.clCommon.AccessText(sExternalID) &
                                       "', Exported = True  WHERE orderNbr = '" & modUnifiedMagento.clCommon.AccessText(sOrderNumber) & "'"
                Return _ConnectedDatabase.ExecuteSQL(SQLStr, False)
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Does the same job as setExternalID, but through Store. A new fs_header sharing this
        ''' connection carries only the order number, the external id and the Exported flag. A
        ''' non-numeric external id fails CInt. That failure, like any other exception, is logged
        ''' against the sale's internal id and reported as False.
        ''' </summary>
        Public Function setStatus(ByVal WebSale As GEBDSale, ByRef _LogErrors As RalleBex.clsErrorLogging) As Boolean
            Try
                Dim _SaleTable As New fs_header
                _SaleTable._ConnectedDatabase = Me._ConnectedDatabase

                _SaleTable.OrderNbr = WebSale.internal_id
                _SaleTable.external_id = CInt(WebSale.external_id)
                _SaleTable.Exported = True
                Return _SaleTable.Store(False, "", False)

            Catch ex As Exception
                _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.Err, "Unhandled Error settings order status", "Sale: " & WebSale.internal_id)
                Return False
            End Try
        End Function

    End Class

    ''' <summary>
    ''' A generic sale whose constructor sets the column mappings for loading from a header row.
    ''' Each pair names a sale property and its source column.
    ''' </summary>
    Public Class GEBDSale
        Inherits RalleBex.Tables.GenericEntites.GESale
        Public Sub New()
            ' internal_id is mapped from the order number, which getItems later casts to Integer
            ' for line matching.
            nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection From {{"external_id", "external_id"}, {"internal_id", "OrderNBr"}}

            ' sale_date is mapped here and set again from BeginDate in getItems.
            nvcRecordsetMapDate = New System.Collections.Specialized.NameValueCollection From {{"sale_date", "BeginDate"}}

        End Sub
    End Class
End Namespace
