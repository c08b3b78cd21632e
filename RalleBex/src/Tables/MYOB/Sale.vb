' Maps one row of a MYOB sales table onto properties that the shared MYOB_Table routines read and
' write by name. Load first sets every public property to Nothing, then copies each column of the
' input row, as text, into the property of the same name. Store trims the column list to names
' found in the output table, then reads each listed property through CallByName and renders it as
' a quoted SQL value. Property names are therefore also column names, and renaming one changes
' which column it is matched to. GetRecords joins in the customer's CardIdentification so the rows
' can be browsed.
Namespace Tables.MYOB
    ''' <summary>
    ''' (Transaction Journal) This file is used for mapping the MYOB fields in a list view. During transfer if a field is mapped to a given column then it does not need to be manually set elsewhere.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Sale
        Inherits MYOB_Table
#Region "Properties"
        ''' <summary>
        ''' Declarations. All the fields in the MYOB Table.
        ''' </summary>
        Private _CoLastName As String
        ''' <summary>
        ''' Each declared field has a public property with the same name minus the underscore, which
        ''' is what the name-based copying in Load and UpdateFieldValues depends on. In
        ''' UpdateFieldValues an empty string compares equal to Nothing, so a blank String field is
        ''' sent as null rather than as an empty quoted value.
        ''' </summary>
        Private _FirstName As String
        Private _AddressLine1 As String
        Private _AddressLine2 As String
        Private _AddressLine3 As String
        Private _AddressLine4 As String
        ''' <summary>
        ''' Held as String, so leading zeros in an invoice number such as "00012" survive both
        ''' Load's ToString and Store's AccessText.
        ''' </summary>
        Private _InvoiceNumber As String
        ''' <summary>
        ''' Declared as Date rather than String, so UpdateFieldValues sees the type name DateTime
        ''' and formats the value with clPrisaVel.AccessDate instead of AccessText.
        ''' </summary>
        Private _SaleDate As Date
        Private _CustomersNumber As String
        Private _ShipVia As String
        Private _DeliveryStatus As String
        Private _ItemNumber As String
        Private _Quantity As String
        Private _Description As String
        ''' <summary>
        ''' Price and the other amount fields are Strings, so no numeric rounding or parsing happens
        ''' in this class. They are written as quoted text, and any conversion is left to the
        ''' database.
        ''' </summary>
        Private _Price As String
        Private _IncTaxPrice As String
        Private _Discount As String
        Private _Total As String
        Private _IncTaxTotal As String
        Private _Job As String
        Private _Comment As String
        Private _Memo As String
        Private _SalespersonLastName As String
        Private _SalespersonFirstName As String
        ''' <summary>
        ''' Like SaleDate, this is typed as Date. If Load gets an empty column, its text "" cannot
        ''' be converted to a Date, and the property keeps the default value set by Load's clearing
        ''' pass.
        ''' </summary>
        Private _ShippingDate As Date
        Private _TaxCode As String
        Private _GSTAmount As String
        Private _FreightAmount As String
        Private _FreightTaxCode As String
        Private _FreightGSTAmount As String
        Private _SaleStatus As String
        Private _CurrencyCode As String
        Private _ExchangeRate As String
        Private _PaymentIsDue As String
        Private _DiscountDays As String
        Private _BalanceDueDays As String
        Private _PercentDiscount As String
        Private _PercentMonthlyCharge As String
        Private _ReferralSource As String
        Private _AmountPaid As String
        Private _PaymentMethod As String
        Private _PaymentNotes As String
        Private _NameOnCard As String
        Private _CardNumber As String
        ''' <summary>
        ''' Also a Date, so it has the same conversion and default behaviour as SaleDate and
        ''' ShippingDate.
        ''' </summary>
        Private _ExpiryDate As Date
        Private _AuthorisationCode As String
        Private _DrawerChequeNumber As String


        ''' <summary>
        ''' Used for splitting logic for MYOB transfer routines
        ''' </summary>
        ''' <remarks></remarks>
        Private _Inclusive As String
        Private _Category As String
        Private _Location As String


        ''' <summary>
        ''' Used for mapping direct between MYOB and WooCommerce
        ''' </summary>
        ''' <remarks>Field Name:CardId</remarks>
        Private _CardID As String

        ''' <summary>
        ''' Used for mapping direct between MYOB and WooCommerce
        ''' </summary>
        ''' <remarks>Field Name: RecordID</remarks>
        Private _RecordID As String

#Region "GetSetProperties"

        ''' <summary>
        ''' Get/ Set Property Procedures for Fields:
        ''' If private field needs to be set/ Get based on institial value, 
        ''' use the inbuilt Encode/ Decode methods within the main checkout class
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CoLastName() As String
            Get
                ' Getters return the backing field unchanged. UpdateFieldValues reads each listed
                ' property three times through CallByName (the Nothing check, the type name, then
                ' the value), so getters must not have side effects.
                Return _CoLastName
            End Get
            Set(ByVal strNewValue As String)
                ' Load calls each setter twice per record: first with Nothing, to clear values
                ' left from the previous record, then with the column's text.
                _CoLastName = strNewValue
            End Set
        End Property
        Public Property FirstName() As String
            Get
                Return _FirstName
            End Get
            Set(ByVal strNewValue As String)
                _FirstName = strNewValue
            End Set
        End Property
        Public Property AddressLine1() As String
            Get
                Return _AddressLine1
            End Get
            Set(ByVal strNewValue As String)
                _AddressLine1 = strNewValue
            End Set
        End Property
        Public Property AddressLine2() As String
            Get
                Return _AddressLine2
            End Get
            Set(ByVal strNewValue As String)
                _AddressLine2 = strNewValue
            End Set
        End Property
        Public Property AddressLine3() As String
            Get
                Return _AddressLine3
            End Get
            Set(ByVal strNewValue As String)
                _AddressLine3 = strNewValue
            End Set
        End Property
        Public Property AddressLine4() As String
            Get
                Return _AddressLine4
            End Get
            Set(ByVal strNewValue As String)
                _AddressLine4 = strNewValue
            End Set
        End Property
        Public Property InvoiceNumber() As String
            Get
                Return _InvoiceNumber
            End Get
            Set(ByVal strNewValue As String)
                _InvoiceNumber = strNewValue
            End Set
        End Property
        Public Property SaleDate() As Date
            Get
                Return _SaleDate
            End Get
            Set(ByVal datNewValue As Date)
                ' The value arrives from Load as a String through CallByName and is converted to
                ' Date by late binding. Text that does not parse throws inside Load, which
                ' swallows the error and leaves the cleared default.
                _SaleDate = datNewValue
            End Set
        End Property
        Public Property CustomersNumber() As String
            Get
                Return _CustomersNumber
            End Get
            Set(ByVal strNewValue As String)
                _CustomersNumber = strNewValue
            End Set
        End Property
        Public Property ShipVia() As String
            Get
                Return _ShipVia
            End Get
            Set(ByVal strNewValue As String)
                _ShipVia = strNewValue
            End Set
        End Property
        Public Property DeliveryStatus() As String
            Get
                Return _DeliveryStatus
            End Get
            Set(ByVal strNewValue As String)
                _DeliveryStatus = strNewValue
            End Set
        End Property
        Public Property ItemNumber() As String
            Get
                Return _ItemNumber
            End Get
            Set(ByVal strNewValue As String)
                _ItemNumber = strNewValue
            End Set
        End Property
        Public Property Quantity() As String
            Get
                Return _Quantity
            End Get
            Set(ByVal strNewValue As String)
                _Quantity = strNewValue
            End Set
        End Property
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal strNewValue As String)
                _Description = strNewValue
            End Set
        End Property
        Public Property Price() As String
            Get
                Return _Price
            End Get
            Set(ByVal strNewValue As String)
                _Price = strNewValue
            End Set
        End Property
        Public Property IncTaxPrice() As String
            Get
                Return _IncTaxPrice
            End Get
            Set(ByVal strNewValue As String)
                _IncTaxPrice = strNewValue
            End Set
        End Property
        Public Property Discount() As String
            Get
                Return _Discount
            End Get
            Set(ByVal strNewValue As String)
                _Discount = strNewValue
            End Set
        End Property
        Public Property Total() As String
            Get
                Return _Total
            End Get
            Set(ByVal strNewValue As String)
                _Total = strNewValue
            End Set
        End Property
        Public Property IncTaxTotal() As String
            Get
                Return _IncTaxTotal
            End Get
            Set(ByVal strNewValue As String)
                _IncTaxTotal = strNewValue
            End Set
        End Property
        Public Property Job() As String
            Get
                Return _Job
            End Get
            Set(ByVal strNewValue As String)
                _Job = strNewValue
            End Set
        End Property
        Public Property Comment() As String
            Get
                Return _Comment
            End Get
            Set(ByVal strNewValue As String)
                _Comment = strNewValue
            End Set
        End Property
        Public Property Memo() As String
            Get
                Return _Memo
            End Get
            Set(ByVal strNewValue As String)
                _Memo = strNewValue
            End Set
        End Property
        Public Property SalespersonLastName() As String
            Get
                Return _SalespersonLastName
            End Get
            Set(ByVal strNewValue As String)
                _SalespersonLastName = strNewValue
            End Set
        End Property
        Public Property SalespersonFirstName() As String
            Get
                Return _SalespersonFirstName
            End Get
            Set(ByVal strNewValue As String)
                _SalespersonFirstName = strNewValue
            End Set
        End Property
        Public Property ShippingDate() As Date
            Get
                Return _ShippingDate
            End Get
            Set(ByVal datNewValue As Date)
                ' When Store reads this property, it gets a boxed Date whose type name is
                ' DateTime, and that selects the AccessDate branch in UpdateFieldValues.
                _ShippingDate = datNewValue
            End Set
        End Property
        Public Property TaxCode() As String
            Get
                Return _TaxCode
            End Get
            Set(ByVal strNewValue As String)
                _TaxCode = strNewValue
            End Set
        End Property
        Public Property GSTAmount() As String
            Get
                Return _GSTAmount
            End Get
            Set(ByVal strNewValue As String)
                _GSTAmount = strNewValue
            End Set
        End Property
        Public Property FreightAmount() As String
            Get
                Return _FreightAmount
            End Get
            Set(ByVal strNewValue As String)
                _FreightAmount = strNewValue
            End Set
        End Property
        Public Property FreightTaxCode() As String
            Get
                Return _FreightTaxCode
            End Get
            Set(ByVal strNewValue As String)
                _FreightTaxCode = strNewValue
            End Set
        End Property
        Public Property FreightGSTAmount() As String
            Get
                Return _FreightGSTAmount
            End Get
            Set(ByVal strNewValue As String)
                _FreightGSTAmount = strNewValue
            End Set
        End Property
        Public Property SaleStatus() As String
            Get
                Return _SaleStatus
            End Get
            Set(ByVal strNewValue As String)
                _SaleStatus = strNewValue
            End Set
        End Property
        Public Property CurrencyCode() As String
            Get
                Return _CurrencyCode
            End Get
            Set(ByVal strNewValue As String)
                _CurrencyCode = strNewValue
            End Set
        End Property
        Public Property ExchangeRate() As String
            Get
                Return _ExchangeRate
            End Get
            Set(ByVal strNewValue As String)
                _ExchangeRate = strNewValue
            End Set
        End Property
        Public Property PaymentIsDue() As String
            Get
                Return _PaymentIsDue
            End Get
            Set(ByVal strNewValue As String)
                _PaymentIsDue = strNewValue
            End Set
        End Property
        Public Property DiscountDays() As String
            Get
                Return _DiscountDays
            End Get
            Set(ByVal strNewValue As String)
                _DiscountDays = strNewValue
            End Set
        End Property
        Public Property BalanceDueDays() As String
            Get
                Return _BalanceDueDays
            End Get
            Set(ByVal strNewValue As String)
                _BalanceDueDays = strNewValue
            End Set
        End Property
        Public Property PercentDiscount() As String
            Get
                Return _PercentDiscount
            End Get
            Set(ByVal strNewValue As String)
                _PercentDiscount = strNewValue
            End Set
        End Property
        Public Property PercentMonthlyCharge() As String
            Get
                Return _PercentMonthlyCharge
            End Get
            Set(ByVal strNewValue As String)
                _PercentMonthlyCharge = strNewValue
            End Set
        End Property
        Public Property ReferralSource() As String
            Get
                Return _ReferralSource
            End Get
            Set(ByVal strNewValue As String)
                _ReferralSource = strNewValue
            End Set
        End Property
        Public Property AmountPaid() As String
            Get
                Return _AmountPaid
            End Get
            Set(ByVal strNewValue As String)
                _AmountPaid = strNewValue
            End Set
        End Property
        Public Property PaymentMethod() As String
            Get
                Return _PaymentMethod
            End Get
            Set(ByVal strNewValue As String)
                _PaymentMethod = strNewValue
            End Set
        End Property
        Public Property PaymentNotes() As String
            Get
                Return _PaymentNotes
            End Get
            Set(ByVal strNewValue As String)
                _PaymentNotes = strNewValue
            End Set
        End Property
        Public Property NameOnCard() As String
            Get
                Return _NameOnCard
            End Get
            Set(ByVal strNewValue As String)
                _NameOnCard = strNewValue
            End Set
        End Property
        Public Property CardNumber() As String
            Get
                Return _CardNumber
            End Get
            Set(ByVal strNewValue As String)
                _CardNumber = strNewValue
            End Set
        End Property
        Public Property ExpiryDate() As Date
            Get
                Return _ExpiryDate
            End Get
            Set(ByVal datNewValue As Date)
                ' The late-bound conversion of loaded text to Date follows the current culture's
                ' date format, so the same stored text can give different dates on machines with
                ' different regional settings.
                _ExpiryDate = datNewValue
            End Set
        End Property
        Public Property AuthorisationCode() As String
            Get
                Return _AuthorisationCode
            End Get
            Set(ByVal strNewValue As String)
                _AuthorisationCode = strNewValue
            End Set
        End Property
        Public Property DrawerChequeNumber() As String
            Get
                Return _DrawerChequeNumber
            End Get
            Set(ByVal strNewValue As String)
                _DrawerChequeNumber = strNewValue
            End Set
        End Property
        ''' <summary>
        ''' For Store to send this value, the output table needs a column named Inclusive, because
        ''' ValidateOutputFields keeps only the names it finds there.
        ''' </summary>
        Public Property Inclusive() As String
            Get
                Return _Inclusive
            End Get
            Set(ByVal strNewValue As String)
                _Inclusive = strNewValue
            End Set
        End Property

        Public Property Category() As String
            Get
                Return _Category
            End Get
            Set(ByVal strNewValue As String)
                _Category = strNewValue
            End Set
        End Property
        Public Property Location() As String
            Get
                Return _Location
            End Get
            Set(ByVal strNewValue As String)
                _Location = strNewValue
            End Set
        End Property

        ''' <summary>
        ''' Used to link the MYOB table to WooCommerce and synchronise direct data between the two platforms. 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Synchronisation/ Transfer direct to other platform</remarks>
        Public Property CardID As String
            Get
                ' CardID and RecordID are filled only when Load's query returns columns with these
                ' names. The CardIdentification column added by GetRecords has no matching
                ' property in this class.
                Return _CardID
            End Get
            Set(value As String)
                _CardID = value
            End Set
        End Property

        ''' <summary>
        ''' Used to link the MYOB table to WooCommerce and synchronise direct data between the two platforms. 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Synchronisation/ Transfer direct to other platform</remarks>
        Public Property RecordID As String
            Get
                Return _RecordID
            End Get
            Set(value As String)
                _RecordID = value
            End Set
        End Property

#End Region
#End Region

#Region "Methods"
        ''' <summary>
        ''' Defines the default table for MYOB table each object class maps to, along with the primary identifier
        ''' </summary>
        ''' <remarks>Set Default MYOB Table to be used. In this case MYOB.Sales is the current date table being used and sending information gathered from the Linked WooCommerce Shop Database.</remarks>
        Sub New()
            ' Reads come from MYOB.Sales, keyed on SaleID, while Store inserts into
            ' MYOB.Import_Item_Sales. Load filters on SaleID, but this class has no SaleID
            ' property, so that column is matched in the WHERE clause and never copied into the
            ' object.
            MyBase.New("MYOB.Sales", "SaleID", "MYOB.Import_Item_Sales")
        End Sub
#End Region

#Region "Viewers"

        ''' <summary>
        ''' (General sub)
        ''' Used for viewing the list of selected MYOB fields from within each table
        ''' </summary>
        ''' <param name="strCriteria"> An optional parameter used to specify the criteria used to view the selected MYOB fields</param>
        ''' <param name="Ordering">An optional parameter used to specify the ordering used to view the selected MYOB fields</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            ' Without an explicit ordering, rows sort by SafeName of SaleID, not qualified by the
            ' Sale alias. An Ordering passed in by the caller must include its own ORDER BY
            ' keyword.
            If Ordering = "" Then
                Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            End If

            Dim strSQL As String
            ' strCriteria is appended directly after the join's ON clause, so it must start with
            ' WHERE and should qualify columns with Sale or Cust. For example, "WHERE
            ' Sale.InvoiceNumber = '00012'" gives "... ON Sale.CardRecordID = Cust.CardRecordID
            ' WHERE Sale.InvoiceNumber = '00012' ORDER BY ...;". _TRANSLATION_FIELDS follows the
            ' column list directly, so when it is not empty it has to begin with a comma.
            strSQL = "SELECT Sale.*, Cust.CardIdentification " & _
                     _TRANSLATION_FIELDS & _
                     " FROM " & _INPUT_TABLE & " AS Sale" & _
                     " LEFT JOIN MYOB.Customers AS Cust" & _
                     " ON Sale.CardRecordID = Cust.CardRecordID " & _
                     strCriteria & " " & Ordering & ";"

            ' GetRecordset passes an empty parameter string, which Val turns into 0, so this is
            ' the same as GetMYOBRecordset(strSQL, 0) in GetSimpleRecords. The caller receives the
            ' open recordset and is responsible for closing it.
            Return GetRecordset(strSQL)
        End Function

#End Region

    End Class


End Namespace
