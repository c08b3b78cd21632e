' Represents one line of an item sale as flat properties. These cover parent-level customer,
' address and invoice fields repeated on each line, the item's quantity and pricing, and freight,
' tax and payment details; the class also reads such lines from its input table. Most properties
' wrap a protected field unchanged. The money and percent properties strip $ or % when assigned,
' and Price, ExTaxPrice, IncTaxPrice, Total and IncTaxTotal parse the stored text with Val when
' read, returning the number as text. GetWriteFields names the properties in declaration order,
' and the two query methods compose SELECT statements from inherited table and field settings.
Namespace Tables.MYOB

  Public Class ItemSaleLine
    Inherits MYOB_Table
    ' Direct Mapped Parent Fields
    Protected _CoLastName As String
      ''' <summary>
      ''' Plain pass-through property: getter and setter keep the value unchanged, and an unset
      ''' string reads as Nothing, as with most properties below.
      ''' </summary>
      Public Property [CoLastName]() As String
      Get
          Return _CoLastName
      End Get
      Set(ByVal value As String)
          _CoLastName = value
      End Set
      End Property
    Protected _FirstName As String
      Public Property [FirstName]() As String
      Get
          Return _FirstName
      End Get
      Set(ByVal value As String)
          _FirstName = value
      End Set
      End Property
    Protected _AddressLine1 As String
      Public Property [AddressLine1]() As String
      Get
          Return _AddressLine1
      End Get
      Set(ByVal value As String)
          _AddressLine1 = value
      End Set
      End Property
    Protected _AddressLine2 As String
      Public Property [AddressLine2]() As String
      Get
          Return _AddressLine2
      End Get
      Set(ByVal value As String)
          _AddressLine2 = value
      End Set
      End Property
    Protected _AddressLine3 As String
      Public Property [AddressLine3]() As String
      Get
          Return _AddressLine3
      End Get
      Set(ByVal value As String)
          _AddressLine3 = value
      End Set
      End Property
    Protected _AddressLine4 As String
      Public Property [AddressLine4]() As String
      Get
          Return _AddressLine4
      End Get
      Set(ByVal value As String)
          _AddressLine4 = value
      End Set
      End Property
    Protected _InvoiceNumber As String
      ''' <summary>
      ''' ItemSale's inventory check tags its logged errors with this number, taking the last line's
      ''' value in each batch.
      ''' </summary>
      Public Property [InvoiceNumber]() As String
      Get
          Return _InvoiceNumber
      End Get
      Set(ByVal value As String)
          _InvoiceNumber = value
      End Set
      End Property
    ''' <summary>
    ''' Date is a value type, so an unset SaleDate is Date.MinValue, never Nothing.
    ''' </summary>
    Protected _SaleDate As Date
      Public Property [SaleDate]() As Date
      Get
          Return _SaleDate
      End Get
      Set(ByVal value As Date)
          _SaleDate = value
      End Set
      End Property
    Protected _CustomersNumber As String
      Public Property [CustomersNumber]() As String
      Get
          Return _CustomersNumber
      End Get
      Set(ByVal value As String)
          _CustomersNumber = value
      End Set
      End Property
    Protected _ShipVia As String
      Public Property [ShipVia]() As String
      Get
          Return _ShipVia
      End Get
      Set(ByVal value As String)
          _ShipVia = value
      End Set
      End Property
    Protected _DeliveryStatus As String
      Public Property [DeliveryStatus]() As String
      Get
          Return _DeliveryStatus
      End Get
      Set(ByVal value As String)
          _DeliveryStatus = value
      End Set
      End Property
    ' Direct Mapped Child Fields
    Protected _ItemNumber As String
      ''' <summary>
      ''' ItemSale's inventory check matches this against MYOB.Items.ItemNumber, doubling any
      ''' apostrophes first.
      ''' </summary>
      Public Property [ItemNumber]() As String
      Get
          Return _ItemNumber
      End Get
      Set(ByVal value As String)
          _ItemNumber = value
      End Set
      End Property
    ''' <summary>
    ''' Kept as text; ItemSale's inventory check reads it through Val, so '3 boxes' counts as 3 and
    ''' anything after the leading number is ignored.
    ''' </summary>
    Protected _Quantity As String
      Public Property [Quantity]() As String
      Get
          Return _Quantity
      End Get
      Set(ByVal value As String)
          _Quantity = value
      End Set
      End Property
    Protected _Description As String
      Public Property [Description]() As String
      Get
          Return _Description
      End Get
      Set(ByVal value As String)
          _Description = value
      End Set
      End Property
    Protected _Price As String
      ''' <summary>
      ''' The getter strips $ and thousands commas, then parses with Val, so '$1,234.50' reads back
      ''' as 1234.5. Val stops at the first character it cannot parse, a null field reads as 0, and
      ''' the Double result is returned as text by implicit conversion.
      ''' </summary>
      Public Property [Price]() As String
      Get
        Try
          If Not IsNothing(_Price) Then
            Return Val(_Price.ToString.Replace("$", "").Replace(",", ""))
          Else
            Return 0
          End If
        Catch ex As Exception
          Return 0
        End Try
      End Get
      Set(ByVal value As String)
        ' Only $ is removed on assignment, so commas stay in the stored text until it is read.
        ' Assigning Nothing throws inside the Try and leaves the old value in place.
        Try
          _Price = value.Replace("$", "")
        Catch ex As Exception
        End Try
      End Set
      End Property
    ''' <summary>
    ''' Backing field for IncTaxPrice; ExTaxPrice below has no field of its own.
    ''' </summary>
    Protected _IncTaxPrice As String
    ''' <summary>
    ''' Reads and writes _Price, so ExTaxPrice and Price are one value and setting either replaces
    ''' the other. Unlike Price, a parsing exception here yields an empty string instead of 0, and
    ''' this property is absent from GetWriteFields.
    ''' </summary>
    Public Property [ExTaxPrice]() As String
        Get
        Try
          If Not IsNothing(_Price) Then
            Return Val(_Price.ToString.Replace("$", "").Replace(",", ""))
          Else
            Return 0
          End If
        Catch ex As Exception
          Return ""
        End Try
        End Get
        Set(ByVal value As String)
        Try
          _Price = value.Replace("$", "")
        Catch ex As Exception
        End Try
        End Set
    End Property
      ''' <summary>
      ''' The getter strips % and commas but not $, relying on the setter having already removed $;
      ''' '1,100.00' reads back as 1100.
      ''' </summary>
      Public Property [IncTaxPrice]() As String
      Get
        Try
          If Not IsNothing(_IncTaxPrice) Then
            Return Val(_IncTaxPrice.ToString.Replace("%", "").Replace(",", ""))
          Else
            Return 0
          End If
        Catch ex As Exception
          Return 0
        End Try
      End Get
      Set(ByVal value As String)
        Try
          _IncTaxPrice = value.Replace("$", "")
        Catch ex As Exception
        End Try
      End Set
      End Property
    Protected _Discount As String
      ''' <summary>
      ''' Returned as cleaned text without parsing: % is removed on both set and get, and an unset
      ''' value reads as an empty string rather than 0.
      ''' </summary>
      Public Property [Discount]() As String
      Get
        Try
          If Not IsNothing(_Discount) Then
            Return _Discount.Replace("%", "")
          Else
            Return ""
          End If
        Catch ex As Exception
          Return ""
        End Try
      End Get
      Set(ByVal value As String)
        Try
          _Discount = value.Replace("%", "")
        Catch ex As Exception
        End Try
      End Set
      End Property
    Protected _Total As String
      ''' <summary>
      ''' Same parsing as Price, so '$2,000' reads as 2000; an exception yields an empty string
      ''' rather than 0.
      ''' </summary>
      Public Property [Total]() As String
      Get
        Try
          If Not IsNothing(_Total) Then
            Return Val(_Total.ToString.Replace("$", "").Replace(",", ""))
          Else
            Return 0
          End If
        Catch ex As Exception
          Return ""
        End Try
      End Get
      Set(ByVal value As String)
        Try
          _Total = value.Replace("$", "")
        Catch ex As Exception
        End Try

      End Set
      End Property
    Protected _IncTaxTotal As String
      Public Property [IncTaxTotal]() As String
      Get
        ' No Try is needed here: a null field returns 0, and otherwise the text with $ and commas
        ' removed is parsed with Val.
        If Not IsNothing(_IncTaxTotal) Then
          Return Val(_IncTaxTotal.ToString.Replace("$", "").Replace(",", ""))
        End If
          Return 0
      End Get
      Set(ByVal value As String)
        Try
          ' Nothing is stored as is rather than passed to Replace, which would throw; reading it
          ' back then gives 0.
          If Not IsNothing(value) Then
            _IncTaxTotal = value.Replace("$", "")
          Else
            _IncTaxTotal = value
          End If
        Catch ex As Exception
        End Try
      End Set
      End Property
    ' ** Not Being Imported **
    Protected _Job As String
      Public Property [Job]() As String
      Get
          Return _Job
      End Get
      Set(ByVal value As String)
          _Job = value
      End Set
      End Property
    Protected _Comment As String
      Public Property [Comment]() As String
      Get
          Return _Comment
      End Get
      Set(ByVal value As String)
          _Comment = value
      End Set
      End Property
    Protected _Memo As String
      Public Property [Memo]() As String
      Get
          Return _Memo
      End Get
      Set(ByVal value As String)
          _Memo = value
      End Set
      End Property
    Protected _SalespersonLastName As String
      Public Property [SalespersonLastName]() As String
      Get
          Return _SalespersonLastName
      End Get
      Set(ByVal value As String)
          _SalespersonLastName = value
      End Set
      End Property
    Protected _SalespersonFirstName As String
      Public Property [SalespersonFirstName]() As String
      Get
          Return _SalespersonFirstName
      End Get
      Set(ByVal value As String)
          _SalespersonFirstName = value
      End Set
      End Property
    ''' <summary>
    ''' Like SaleDate, an unset ShippingDate is Date.MinValue because Date cannot be Nothing.
    ''' </summary>
    Protected _ShippingDate As Date
    Public Property [ShippingDate]() As Date
      Get
          Return _ShippingDate
      End Get
      Set(ByVal value As Date)
          _ShippingDate = value
      End Set
      End Property
      Protected _TaxCode As String
      Public Property [TaxCode]() As String
      Get
          Return _TaxCode
      End Get
      Set(ByVal value As String)
          _TaxCode = value
      End Set
      End Property
      Protected _GSTAmount As String
      ''' <summary>
      ''' The getter strips % while the setter strips $. An unset value throws on Replace, which is
      ''' caught, so it reads as an empty string.
      ''' </summary>
      Public Property [GSTAmount]() As String
      Get
        Try
          Return _GSTAmount.Replace("%", "")
        Catch ex As Exception
          Return ""
        End Try
      End Get
      Set(ByVal value As String)
      Try
          _GSTAmount = value.Replace("$", "")
        Catch ex As Exception
        End Try
        End Set
      End Property
      Protected _FreightAmount As String
      ''' <summary>
      ''' Freight, freight GST and AmountPaid keep the text with $ removed but never parse it, so
      ''' '1,000' stays '1,000'. An unset value reads as an empty string because Replace on Nothing
      ''' throws and is caught.
      ''' </summary>
      Public Property [FreightAmount]() As String
      Get
        Try
          Return _FreightAmount.Replace("$", "")
        Catch ex As Exception
          Return ""
        End Try
      End Get
      Set(ByVal value As String)
      Try
          _FreightAmount = value.Replace("$", "")
        Catch ex As Exception
        End Try
        End Set
      End Property
      Protected _FreightTaxCode As String
      Public Property [FreightTaxCode]() As String
      Get
          Return _FreightTaxCode
      End Get
      Set(ByVal value As String)
          _FreightTaxCode = value
      End Set
      End Property
      Protected _FreightGSTAmount As String
      Public Property [FreightGSTAmount]() As String
      Get
        Try
          Return _FreightGSTAmount.Replace("$", "")
        Catch ex As Exception
          Return ""
        End Try
      End Get
      Set(ByVal value As String)
      Try
          _FreightGSTAmount = value.Replace("$", "")
        Catch ex As Exception
        End Try
        End Set
      End Property
      Protected _SaleStatus As String
      Public Property [SaleStatus]() As String
      Get
          Return _SaleStatus
      End Get
      Set(ByVal value As String)
          _SaleStatus = value
      End Set
      End Property
      Protected _CurrencyCode As String
      Public Property [CurrencyCode]() As String
      Get
          Return _CurrencyCode
      End Get
      Set(ByVal value As String)
          _CurrencyCode = value
      End Set
      End Property
      Protected _ExchangeRate As String
      Public Property [ExchangeRate]() As String
      Get
          Return _ExchangeRate
      End Get
      Set(ByVal value As String)
          _ExchangeRate = value
      End Set
      End Property
      Protected _PaymentIsDue As String
      Public Property [PaymentIsDue]() As String
      Get
          Return _PaymentIsDue
      End Get
      Set(ByVal value As String)
          _PaymentIsDue = value
      End Set
      End Property
      Protected _DiscountDays As String
      Public Property [DiscountDays]() As String
      Get
          Return _DiscountDays
      End Get
      Set(ByVal value As String)
          _DiscountDays = value
      End Set
      End Property
      Protected _BalanceDueDays As String
      Public Property [BalanceDueDays]() As String
      Get
          Return _BalanceDueDays
      End Get
      Set(ByVal value As String)
          _BalanceDueDays = value
      End Set
      End Property
      ''' <summary>
      ''' Unlike Discount, PercentDiscount is stored exactly as given, so any % sign is kept.
      ''' </summary>
      Protected _PercentDiscount As String
      Public Property [PercentDiscount]() As String
      Get
          Return _PercentDiscount
      End Get
      Set(ByVal value As String)
          _PercentDiscount = value
      End Set
      End Property
      Protected _PercentMonthlyCharge As String
      Public Property [PercentMonthlyCharge]() As String
      Get
          Return _PercentMonthlyCharge
      End Get
      Set(ByVal value As String)
          _PercentMonthlyCharge = value
      End Set
      End Property
      Protected _ReferralSource As String
      Public Property [ReferralSource]() As String
      Get
          Return _ReferralSource
      End Get
      Set(ByVal value As String)
          _ReferralSource = value
      End Set
      End Property
      Protected _AmountPaid As String
      Public Property [AmountPaid]() As String
      Get
        Try
          Return _AmountPaid.Replace("$", "")
        Catch ex As Exception
          Return ""
        End Try
      End Get
      Set(ByVal value As String)
      Try
          _AmountPaid = value.Replace("$", "")
        Catch ex As Exception
        End Try
        End Set
      End Property
      Protected _PaymentMethod As String
      Public Property [PaymentMethod]() As String
      Get
          Return _PaymentMethod
      End Get
      Set(ByVal value As String)
          _PaymentMethod = value
      End Set
      End Property
      Protected _PaymentNotes As String
      Public Property [PaymentNotes]() As String
      Get
          Return _PaymentNotes
      End Get
      Set(ByVal value As String)
          _PaymentNotes = value
      End Set
      End Property
      Protected _NameOnCard As String
      Public Property [NameOnCard]() As String
      Get
          Return _NameOnCard
      End Get
      Set(ByVal value As String)
          _NameOnCard = value
      End Set
      End Property
      Protected _CardNumber As String
      Public Property [CardNumber]() As String
      Get
          Return _CardNumber
      End Get
      Set(ByVal value As String)
          _CardNumber = value
      End Set
      End Property
      Protected _ExpiryDate As Date
    Public Property [ExpiryDate]() As Date
      Get
          Return _ExpiryDate
      End Get
      Set(ByVal value As Date)
          _ExpiryDate = value
      End Set
      End Property
      Protected _AuthorisationCode As String
      Public Property [AuthorisationCode]() As String
      Get
          Return _AuthorisationCode
      End Get
      Set(ByVal value As String)
          _AuthorisationCode = value
      End Set
      End Property
      Protected _DrawerChequeNumber As String
      Public Property [DrawerChequeNumber]() As String
      Get
          Return _DrawerChequeNumber
      End Get
      Set(ByVal value As String)
          _DrawerChequeNumber = value
      End Set
      End Property
      Protected _Inclusive As String
      Public Property [Inclusive]() As String
      Get
          Return _Inclusive
      End Get
      Set(ByVal value As String)
          _Inclusive = value
      End Set
      End Property
      Protected _Category As String
      Public Property [Category]() As String
      Get
          Return _Category
      End Get
      Set(ByVal value As String)
          _Category = value
      End Set
      End Property
      Protected _Location As String
      Public Property [Location]() As String
      Get
          Return _Location
      End Get
      Set(ByVal value As String)
          _Location = value
      End Set
      End Property
      Protected _CardID As String
      Public Property [CardID]() As String
      Get
          Return _CardID
      End Get
      Set(ByVal value As String)
          _CardID = value
      End Set
      End Property
      Protected _RecordID As String
      Public Property [RecordID]() As String
      Get
          Return _RecordID
      End Get
      Set(ByVal value As String)
          _RecordID = value
      End Set
    End Property

    ''' <summary>
    ''' With no arguments, the line reads from MYOB.ItemSaleLines, keys on SaleID and writes to
    ''' Myob.Import_Item_Sales; all three values go unchanged to the MYOB_Table constructor.
    ''' </summary>
    Public Sub New(Optional ByVal sInputTable As String = "MYOB.ItemSaleLines", Optional ByVal sRecordID As String = "SaleID", Optional ByVal sOutputTable As String = "Myob.Import_Item_Sales")
      MyBase.New(sInputTable, sRecordID, sOutputTable)
      ' If the name of the child ID is different to the Input Table (minus 'LINE') and 'ID', then the ChildIDName must be set to the name of the ID in the Myob table.
    End Sub
    ''' <summary>
    ''' Returns the 52 writable property names in declaration order by splitting one pipe-delimited
    ''' string; ExTaxPrice is the only property left out. A renamed or added property has to be
    ''' edited in this string as well to be listed.
    ''' </summary>
    Public Overrides Function GetWriteFields() As String()
      Return ("CoLastName|FirstName|AddressLine1|AddressLine2|AddressLine3|AddressLine4|InvoiceNumber|SaleDate|CustomersNumber|ShipVia|DeliveryStatus|ItemNumber|Quantity|Description|Price|IncTaxPrice|Discount|Total|IncTaxTotal|Job|Comment|Memo|SalespersonLastName|SalespersonFirstName|ShippingDate|TaxCode|GSTAmount|FreightAmount|FreightTaxCode|FreightGSTAmount|SaleStatus|CurrencyCode|ExchangeRate|PaymentIsDue|DiscountDays|BalanceDueDays|PercentDiscount|PercentMonthlyCharge|ReferralSource|AmountPaid|PaymentMethod|PaymentNotes|NameOnCard|CardNumber|ExpiryDate|AuthorisationCode|DrawerChequeNumber|Inclusive|Category|Location|CardID|RecordID").Split("|")
    End Function
#Region "Retrieve Records from Database"
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
      ' _TRANSLATION_FIELDS is appended right after *, so it must be empty or start with a comma;
      ' strCriteria is inserted verbatim and must supply its own WHERE.
      If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
      Dim strSQL As String = "SELECT * " & _TRANSLATION_FIELDS & " FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"
      Return GetRecordset(strSQL, "")
    End Function
    ''' <summary>
    ''' Adds the item number, job number and tax code through left joins on the line's ItemID, JobID
    ''' and TaxCodeID. Lines with no matching row are still returned, with those columns null, and
    ''' criteria must refer to the line through the alias SaleLine.
    ''' </summary>
    Public Overridable Function GetDetailedRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "") As ADODB.Recordset
      ' Here the index field is wrapped in the field header start and end markers instead of
      ' passing through SafeName, and it is not qualified with the SaleLine alias.
      If Ordering = "" Then Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
      Dim strSQL As String = "SELECT SaleLine.* " & _TRANSLATION_FIELDS & ", Item.ItemNumber, Job.JobNumber, Tax.TaxCode FROM " & _INPUT_TABLE & " AS SaleLine " &
        "LEFT JOIN MYOB.Items AS Item ON Item.ItemID = SaleLine.ItemID " &
        "LEFT JOIN MYOB.Jobs AS Job ON Job.JobID = SaleLine.JobID " &
        "LEFT JOIN MYOB.Taxcodes AS Tax ON Tax.TaxCodeID = SaleLine.TaxCodeID  " &
        strCriteria & " " & Ordering & ";"
      Return GetRecordset(strSQL, "")
    End Function
#End Region

  End Class
End Namespace
