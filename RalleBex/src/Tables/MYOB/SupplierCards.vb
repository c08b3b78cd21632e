' Reads MYOB supplier cards, tax codes and version-19 item purchase, item sale and service sale
' records, and describes how each maps onto an import table through the MYOB_Table family of base
' classes. Each constructor hands the base class a source table, an index field and an output
' table, and each GetRecords override builds its own SELECT by splicing in caller-supplied
' criteria text and a default ORDER BY. The supplier card class also turns card identification
' strings into CardRecordID values. In the MYOB_19 classes, each header constructor builds a
' matching line object, and the line classes return a new header from getParent, so header and
' line are linked in both directions.
Imports System.Data.OleDb
Imports RalleBex.Common


Namespace Tables.MYOB

''' <summary>
''' Holds one supplier card row, using string properties named after the columns of the supplier
''' import layout; every value is kept as text, including rates, limits and flags.
''' </summary>
Public Class SupplierCard
    Inherits MYOB_Table

    Public Property CoLastName As String
    Public Property FirstName As String
    Public Property CardID As String
    Public Property CardStatus As String
    Public Property CurrencyCode As String
    Public Property Address1AddressLine1 As String
    Public Property Address1AddressLine2 As String
    Public Property Address1AddressLine3 As String
    Public Property Address1AddressLine4 As String
    Public Property Address1City As String
    Public Property Address1State As String
    Public Property Address1PostCode As String
    Public Property Address1Country As String
    Public Property Address1Phone1 As String
    Public Property Address1Phone2 As String
    Public Property Address1Phone3 As String
    Public Property Address1Fax As String
    Public Property Address1Email As String
    Public Property Address1Website As String
    Public Property Address1ContactName As String
    Public Property Address1Salutation As String
    Public Property Address2AddressLine1 As String
    Public Property Address2AddressLine2 As String
    Public Property Address2AddressLine3 As String
    Public Property Address2AddressLine4 As String
    Public Property Address2City As String
    Public Property Address2State As String
    Public Property Address2PostCode As String
    Public Property Address2Country As String
    Public Property Address2Phone1 As String
    Public Property Address2Phone2 As String
    Public Property Address2Phone3 As String
    Public Property Address2Fax As String
    Public Property Address2Email As String
    Public Property Address2Website As String
    Public Property Address2ContactName As String
    Public Property Address2Salutation As String
    Public Property Address3AddressLine1 As String
    Public Property Address3AddressLine2 As String
    Public Property Address3AddressLine3 As String
    Public Property Address3AddressLine4 As String
    Public Property Address3City As String
    Public Property Address3State As String
    Public Property Address3PostCode As String
    Public Property Address3Country As String
    Public Property Address3Phone1 As String
    Public Property Address3Phone2 As String
    Public Property Address3Phone3 As String
    Public Property Address3Fax As String
    Public Property Address3Email As String
    Public Property Address3Website As String
    Public Property Address3ContactName As String
    Public Property Address3Salutation As String
    Public Property Address4AddressLine1 As String
    Public Property Address4AddressLine2 As String
    Public Property Address4AddressLine3 As String
    Public Property Address4AddressLine4 As String
    Public Property Address4City As String
    Public Property Address4State As String
    Public Property Address4PostCode As String
    Public Property Address4Country As String
    Public Property Address4Phone1 As String
    Public Property Address4Phone2 As String
    Public Property Address4Phone3 As String
    Public Property Address4Fax As String
    Public Property Address4Email As String
    Public Property Address4Website As String
    Public Property Address4ContactName As String
    Public Property Address4Salutation As String
    Public Property Address5AddressLine1 As String
    Public Property Address5AddressLine2 As String
    Public Property Address5AddressLine3 As String
    Public Property Address5AddressLine4 As String
    Public Property Address5City As String
    Public Property Address5State As String
    Public Property Address5PostCode As String
    Public Property Address5Country As String
    Public Property Address5Phone1 As String
    Public Property Address5Phone2 As String
    Public Property Address5Phone3 As String
    Public Property Address5Fax As String
    Public Property Address5Email As String
    Public Property Address5Website As String
    Public Property Address5ContactName As String
    Public Property Address5Salutation As String
    Public Property Picture As String
    Public Property Notes As String
    Public Property Identifiers As String
    Public Property CustomList1 As String
    Public Property CustomList2 As String
    Public Property CustomList3 As String
    Public Property CustomField1 As String
    Public Property CustomField2 As String
    Public Property CustomField3 As String
    Public Property BillingRate As String
    Public Property CostPerHour As String
    ''' <summary>
    ''' Filled from the source TermsID column through the translation aliases set in the
    ''' constructor, not from a column named PaymentIsDue.
    ''' </summary>
    Public Property PaymentIsDue As String
    Public Property DiscountDays As String
    Public Property BalanceDueDays As String
    Public Property PercentDiscount As String
    Public Property TaxCode As String
    Public Property CreditLimit As String
    Public Property TaxIDNumber As String
    Public Property PaymentMethod As String
    Public Property PaymentNotes As String
    Public Property NameOnCard As String
    Public Property CardNumber As String
    Public Property ExpiryDate As String
    Public Property BankAndBranch As String
    Public Property AccountNumber As String
    Public Property AccountName As String
    Public Property PayElectronically As String
    Public Property Particulars As String
    Public Property Code As String
    Public Property Reference As String
    Public Property VolumeDiscount As String
    Public Property PurchaseLayout As String
    Public Property ExpenseAccount As String
    Public Property PurchaseComment As String
    Public Property ShippingMethod As String
    Public Property PrintedForm As String
    Public Property FreightTaxCode As String
    Public Property UseSuppliersTaxCode As String
    Public Property PaymentMemo As String
    Public Property PurchaseDelivery As String
    ''' <summary>
    ''' Filled from CardRecordID through the "CardRecordID As RecordID" alias.
    ''' </summary>
    Public Property RecordID As String


    Public Sub New()
        MyBase.New("MYOB.Suppliers ", "CardRecordID", "Myob.Import_Supplier_Cards")
        ' Aliases source column names to this class's property names in SQL "AS" form, so for
        ' example LastName arrives as CoLastName and IsInactive arrives as CardStatus; a new
        ' property whose source column has a different name needs an entry here.
        _TRANSLATION_FIELDS = ", LastName AS CoLastName, CardIdentification As CardID, IsInactive AS CardStatus, CurrencyID As CurrencyCode," &
                                " CustomList1ID As CustomList1, CustomList2ID As CustomList2, CustomList3ID As CustomList3, TermsID As PaymentIsDue," &
                                " TaxCodeID as TaxCode, PurchaseLayoutID as PurchaseLayout, PaymentNameOnCard AS NameOnCard, PaymentCardNumber AS CardNumber," &
                                " PaymentexpirationDate AS ExpiryDate, freightTaxCodeID As FreightTaxCode, ExpenseAccountID AS ExpenseAccount," &
                                " shippingMethodID AS ShippingMethod, UseSupplierTaxCode As UseSuppliersTaxCode, InvoiceDeliveryID As PurchaseDelivery," &
                                " CardRecordID As RecordID"
    End Sub

    ''' <summary>
    ''' Loads a card either by numeric record ID or, when RecordID is left at 0, by card
    ''' identification; a nonzero RecordID wins and CardID is then ignored.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal CardID As String = "")
        ' Passes CardID to GetMyobFieldValue, along with the CardIdentification and CardRecordID
        ' column names, to obtain the record ID; the result is converted implicitly to Double.
        If RecordID = 0 Then RecordID = GetMyobFieldValue("MYOB.Suppliers", "CardIdentification", "CardRecordID", CardID)
        ' The base Load takes the key as text, so the numeric ID is converted back with CStr, e.g.
        ' 37 becomes "37".
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub

    ''' <summary>
    ''' Returns suppliers joined to their address rows; because of the LEFT JOIN, a supplier with
    ''' several addresses yields several rows, and one with none yields a single row with empty
    ''' address columns.
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "",
                                         Optional ByVal Ordering As String = "",
                                         Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' Default ordering keeps all address rows of one supplier together, sorted by Location
        ' within each supplier.
        If (Ordering = "") Then Ordering = "ORDER BY MYOB.Suppliers.CardRecordID, Location"
        ' strCriteria is inserted as raw SQL between the join and the ORDER BY, so callers must
        ' supply the full clause, including WHERE, and must quote their own values.
        Return GetMYOBRecordset("SELECT * FROM MYOB.Suppliers LEFT JOIN MYOB.Address ON MYOB.Suppliers.CardRecordID = MYOB.Address.CardRecordID " & strCriteria & " " & Ordering & ";", 0)
    End Function

    ''' <summary>
    ''' Finds a supplier whose card identification ends with SupplierHeader followed by the supplier
    ''' number padded to seven digits, returning the first CardRecordID found or "" when none
    ''' matches.
    ''' </summary>
    Function GetRecordID(supplierid As Integer, Optional SupplierHeader As String = "") As Object
        Dim rs As ADODB.Recordset
        ' Right("0000000" & supplierid, 7) zero-pads and keeps the last seven characters: 42
        ' becomes "0000042", while 12345678 becomes "2345678". Single quotes in the header are
        ' doubled so the header stays inside the SQL literal. The leading % makes this a suffix
        ' match.
        rs = GetMYOBRecordset("SELECT CardRecordID FROM MYOB.Suppliers WHERE CardIdentification LIKE '%" & Replace(SupplierHeader, "'", "''") & Right("0000000" & supplierid, 7) & "';", 0)
        ' Only the first matching row is used; if several cards share the suffix, which one comes
        ' first depends on the database because no ORDER BY is given.
        If (Not rs.EOF) Then
            Return rs.Fields("CardRecordID").Value
        End If
        ' Callers get an empty string, not Nothing or 0, when nothing matches, so the Object
        ' result must be checked for "" before numeric use.
        Return ""
    End Function
    ''' <summary>
    ''' Same suffix lookup as GetRecordID, but the caller supplies the whole identification tail as
    ''' text, with no padding.
    ''' </summary>
    Function GetRecordIDFromSupplierID(supplierid As String) As Object
        Dim rs As ADODB.Recordset
        ' Quotes in supplierid are doubled before it is embedded in the LIKE pattern.
        rs = GetMYOBRecordset("SELECT CardRecordID FROM MYOB.Suppliers WHERE CardIdentification LIKE '%" & Replace(supplierid, "'", "''") & "';", 0)
        If (Not rs.EOF) Then
            Return rs.Fields("CardRecordID").Value
        End If
        Return ""
    End Function


End Class

''' <summary>
''' Tax code record with string properties backed by protected fields, so subclasses can set the
''' values directly.
''' </summary>
Public Class Tax
    Inherits MYOB_Table

    Protected _taxcodeid As String
    Protected _taxcode As String
    Protected _taxcodedescription As String
    Protected _taxpercentagerate As String
    Protected _taxcodetypeid As String
    Protected _taxcollectedaccountid As String
    Protected _taxpaidaccountid As String
    Protected _linkedcardid As String
    Protected _taxthreshold As String

    Public Property taxcodeid As String
        Get
            Return _taxcodeid
        End Get
        Set(ByVal Value As String)
            _taxcodeid = Value
        End Set
    End Property

    Public Property taxcode As String
        Get
            Return _taxcode
        End Get
        Set(ByVal Value As String)
            _taxcode = Value
        End Set
    End Property

    Public Property taxcodedescription As String
        Get
            Return _taxcodedescription
        End Get
        Set(ByVal Value As String)
            _taxcodedescription = Value
        End Set
    End Property

    Public Property taxpercentagerate As String
        Get
            Return _taxpercentagerate
        End Get
        Set(ByVal Value As String)
            _taxpercentagerate = Value
        End Set
    End Property

    Public Property taxcodetypeid As String
        Get
            Return _taxcodetypeid
        End Get
        Set(ByVal Value As String)
            _taxcodetypeid = Value
        End Set
    End Property

    Public Property taxcollectedaccountid As String
        Get
            Return _taxcollectedaccountid
        End Get
        Set(ByVal Value As String)
            _taxcollectedaccountid = Value
        End Set
    End Property

    Public Property taxpaidaccountid As String
        Get
            Return _taxpaidaccountid
        End Get
        Set(ByVal Value As String)
            _taxpaidaccountid = Value
        End Set
    End Property

    Public Property linkedcardid As String
        Get
            Return _linkedcardid
        End Get
        Set(ByVal Value As String)
            _linkedcardid = Value
        End Set
    End Property

    Public Property taxthreshold As String
        Get
            Return _taxthreshold
        End Get
        Set(ByVal Value As String)
            _taxthreshold = Value
        End Set
    End Property

    ''' <summary>
    ''' The defaults point at the tax codes table keyed by TaxCodeID; callers may pass different
    ''' tables to the base class.
    ''' </summary>
    Public Sub New(Optional ByVal InputTable As String = "MYOB.TaxCodes",
                   Optional ByVal IndexField As String = "TaxCodeID",
                   Optional ByVal OutputTable As String = "MYOB.Import_TaxCodes")
        MyBase.New(InputTable, IndexField, OutputTable)
    End Sub

    ''' <summary>
    ''' Returns all tax code rows filtered by the raw criteria clause.
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "",
                                         Optional ByVal Ordering As String = "",
                                         Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' With no ordering given, rows are sorted by the index field after passing it through
        ' SafeName.
        If (Ordering = "") Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        ' The FROM table is written out as MYOB.TaxCodes here, so the InputTable given to the
        ' constructor does not change what this query reads.
        Return GetMYOBRecordset("SELECT * FROM MYOB.TaxCodes " & strCriteria & " " & Ordering & ";", 0)
    End Function

End Class
End Namespace

Namespace Tables.MYOB_19
    ''' <summary>
    ''' Version-19 item purchase line, adding a CardRecordId alias and linking to the version-19
    ''' purchase header.
    ''' </summary>
    Public Class ItemPurchaseLine
        Inherits RalleBex.Tables.MYOB.ItemPurchaseLine

        ''' <summary>
        ''' Reads and writes the inherited _RecordID field, so setting CardRecordId also changes
        ''' whatever the base class reports as the record ID.
        ''' </summary>
        Public Property CardRecordId As String
            Get
                Return _RecordID
            End Get

            Set(value As String)
                _RecordID = value
            End Set
        End Property

        Public Sub New(Optional ByVal sInputTable As String = "MYOB.ItemPurchaseLines",
                       Optional ByVal sRecordID As String = "ItemPurchaseLineID",
                       Optional ByVal sOutputTable As String = "MYOB.Import_Item_Purchases")
            MyBase.New(sInputTable, sRecordID, sOutputTable)
        End Sub

        ''' <summary>
        ''' Resolves to the ItemPurchase class in this namespace, not the base-namespace one,
        ''' because names in the containing namespace take precedence.
        ''' </summary>
        Public Overrides Function getParent() As RalleBex.Tables.MYOB.ML_MYOB_Table
            Return New ItemPurchase
        End Function

    End Class
    ''' <summary>
    ''' Version-19 purchase header, keyed by PurchaseNumber and built with its own line object.
    ''' </summary>
    Public Class ItemPurchase
        Inherits RalleBex.Tables.MYOB.ItemPurchase
        Public Sub New()
            ' The header and its line object are given the same line table and output table, and
            ' differ only in key field: PurchaseNumber for the header, ItemPurchaseLineID for the
            ' line.
            MyBase.New("MYOB.ItemPurchaseLines",
                           "PurchaseNumber",
                           "Myob.Import_Item_Purchases",
                       New ItemPurchaseLine("MYOB.ItemPurchaseLines", "ItemPurchaseLineID", "MYOB.Import_Item_Purchases")
)
        End Sub

        Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "",
                                             Optional ByVal Ordering As String = "",
                                             Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
            If (Ordering = "") Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            ' Header rows come from MYOB.Purchases, not from the line table passed to the
            ' constructor; the default order is by PurchaseNumber via _INDEX_FIELD.
            Return GetMYOBRecordset("SELECT * FROM MYOB.Purchases " & strCriteria & " " & Ordering & ";", 0)
        End Function

    End Class


    ''' <summary>
    ''' Version-19 item sale line, adding a CardRecordId alias and freight amounts with the dollar
    ''' sign removed.
    ''' </summary>
    Public Class ItemSaleLine
        Inherits RalleBex.Tables.MYOB.ItemSaleLine

        Public Property CardRecordId As String
            Get
                Return _RecordID
            End Get

            Set(value As String)
                _RecordID = value
            End Set
        End Property

        ''' <summary>
        ''' Freight amount before tax, always without a "$" sign.
        ''' </summary>
        Public Property FreightExTaxAmount As String
            Get
                Try
                    ' If _FreightAmount is Nothing, Replace throws, and the Catch turns that into
                    ' "".
                    Return _FreightAmount.Replace("$", "")
                Catch ex As Exception
                    Return ""
                End Try
            End Get
            Set(value As String)
                Try
                    ' A Nothing value makes Replace throw, and the exception is swallowed, so the
                    ' stored freight amount stays unchanged.
                    _FreightAmount = value.Replace("$", "")
                Catch ex As Exception
                End Try
            End Set
        End Property
        ''' <summary>
        ''' Read-only in effect: the setter is empty, so any value assigned here is discarded.
        ''' </summary>
        Public Property FreightIncTaxAmount As String
            Get
                Try
                    ' Val reads only the leading numeric part of each string, then the two are
                    ' added and the Double result is converted to String: "$10.00" and "$1.00"
                    ' give 10 + 1 = "11", while "1,000" is read as 1. If either source is Nothing,
                    ' the exception is swallowed and the getter returns Nothing.
                    Return Val(_FreightAmount.Replace("$", "")) + Val(FreightGSTAmount.Replace("$", ""))
                Catch : End Try
            End Get
            Set(value As String)
            End Set
        End Property

        Public Sub New(Optional ByVal sInputTable As String = "MYOB.ItemSaleLines",
                       Optional ByVal sRecordID As String = "ItemSaleLineID",
                       Optional ByVal sOutputTable As String = "MYOB.Import_Item_Sales")
            MyBase.New(sInputTable, sRecordID, sOutputTable)
        End Sub
        ''' <summary>
        ''' Resolves to the ItemSale class in this namespace for the same reason as in
        ''' ItemPurchaseLine.
        ''' </summary>
        Public Overrides Function getParent() As RalleBex.Tables.MYOB.ML_MYOB_Table
            Return New ItemSale
        End Function


    End Class
    ''' <summary>
    ''' Version-19 sale header, keyed by InvoiceNumber and built with its own ItemSaleLine.
    ''' </summary>
    Public Class ItemSale
        Inherits RalleBex.Tables.MYOB.ItemSale

        Public Sub New()
            MyBase.New("MYOB.ItemSaleLines", "InvoiceNumber", "Myob.Import_Item_Sales",
                       New ItemSaleLine("MYOB.ItemSaleLines", "ItemSaleLineID", "MYOB.Import_Item_Sales")
)
        End Sub

        ''' <summary>
        ''' Header rows come from MYOB.Sales, sorted by InvoiceNumber unless the caller gives an
        ''' ordering.
        ''' </summary>
        Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "",
                                         Optional ByVal Ordering As String = "",
                                         Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
            If (Ordering = "") Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
            Return GetMYOBRecordset("SELECT * FROM MYOB.Sales " & strCriteria & " " & Ordering & ";", 0)
        End Function

        ''' <summary>
        ''' Same filtering and ordering rules as GetRecords, but returns only the InvoiceNumber
        ''' column, which suits listing invoices without loading full rows.
        ''' </summary>
        Public Overridable Function GetInvoiceNumbers(Optional ByVal strCriteria As String = "",
                                         Optional ByVal Ordering As String = "",
                                         Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
            If (Ordering = "") Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
            Return GetMYOBRecordset("SELECT InvoiceNumber FROM MYOB.Sales " & strCriteria & " " & Ordering & ";", 0)
        End Function

        ''' <summary>
        ''' Forwards all three arguments unchanged, so saving behaves exactly as in the base
        ''' ItemSale.
        ''' </summary>
        Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
            Return MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)
        End Function

    End Class


    ''' <summary>
    ''' Version-19 service sale line, with its own list of fields to write.
    ''' </summary>
    Public Class ServiceSaleLine
        Inherits RalleBex.Tables.MYOB.ServiceSaleLine

        Public Sub New(Optional ByVal sInputTable As String = "MYOB.ServiceSaleLines",
                         Optional ByVal sRecordID As String = "ServiceSaleLineID",
                         Optional ByVal sOutputTable As String = "MYOB.Import_Service_Sales")
            MyBase.New(sInputTable, sRecordID, sOutputTable)
        End Sub
        ''' <summary>
        ''' Returns the field names to write, in this order, by splitting one pipe-delimited string.
        ''' Each concatenated segment ends with "|", so no empty names are produced; keep that when
        ''' adding fields.
        ''' </summary>
        Public Overrides Function GetWriteFields() As String()
            Return Split("CoLastName|FirstName|AddressLine1|AddressLine2|AddressLine3|AddressLine4|InvoiceNumber|SaleDate|CustomersNumber|ShipVia|DeliveryStatus|Description|" &
                         "AccountNumber|Amount|IncTaxAmount|Job|Comment|Memo|SalespersonLastName|SalespersonFirstName|ShippingDate|TaxCode|GSTAmount|FreightAmount|" &
                         "FreightTaxCode|FreightGSTAmount|SaleStatus|CurrencyCode|ExchangeRate|PaymentIsDue|DiscountDays|BalanceDueDays|PercentDiscount|PercentMonthlyCharge|" &
                         "ReferralSource|AmountPaid|PaymentMethod|PaymentNotes|NameOnCard|CardNumber|ExpiryDate|AuthorisationCode|DrawerChequeNumber|Inclusive|Category|" &
                         "CardID|RecordID", "|")

        End Function

        ''' <summary>
        ''' Supplies a new ServiceSale as the parent of this line.
        ''' </summary>
        Public Overrides Function getParent() As RalleBex.Tables.MYOB.ML_MYOB_Table
            Return New ServiceSale
        End Function

    End Class


End Namespace
