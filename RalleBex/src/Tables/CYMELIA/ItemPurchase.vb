' Models one line of an item purchase read from an accounting database, in the shape it is later
' written out. ItemPurchaseLine keeps each column as a protected field behind a property. The
' money properties strip "$" and Discount strips "%" whenever a value passes in or out, so
' formatted figures can be copied straight in. GetWriteFields names the properties to export.
' GetRecords, getQuery and GetDetailedRecords build SQL from the table names and index field set
' up in the constructor and inherited from MYOB_Table. ItemPurchase is an abstract Purchase whose
' constructor only forwards its table names and line object to the base.
Imports MySql.Data.MySqlClient
Imports ADODB
Imports RalleBex.PrisaVel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Namespace Tables.CYMELIA
    ''' <summary>
    ''' One purchase line record. The constructor fixes which tables it reads and writes, the
    ''' properties carry each column, and the query methods fetch the rows that fill them.
    ''' </summary>
    Public Class ItemPurchaseLine

        Inherits MYOB_Table

        ''' <summary>
        ''' Card name and address lines, held as plain strings with no formatting applied on get or
        ''' set.
        ''' </summary>
        Protected _CoLastName As String
        Protected _FirstName As String
        Protected _AddressLine1 As String
        Protected _AddressLine2 As String
        Protected _AddressLine3 As String
        Protected _AddressLine4 As String

        ''' <summary>
        ''' Header and line values. All but the two Date fields are held as text, even where
        ''' numeric, so quantities and amounts keep the digits they were given. The amount
        ''' properties only remove the currency or percent sign.
        ''' </summary>
        Protected _PurchaseNumber As String
        Protected _PurchaseDate As Date
        Protected _SuppliersNumber As String
        Protected _ShipVia As String
        Protected _DeliveryStatus As String
        Protected _ItemNumber As String
        Protected _Quantity As String
        Protected _Description As String
        Protected _Price As String
        Protected _IncTaxPrice As String
        Protected _Discount As String
        Protected _Total As String
        Protected _IncTaxTotal As String

        ''' <summary>
        ''' Job, notes, shipping date and tax values. The GST and import duty amounts are stripped
        ''' of "$" like the other money values, while the tax code is passed through unchanged.
        ''' </summary>
        Protected _Job As String
        Protected _Comment As String
        Protected _Memo As String
        Protected _ShippingDate As Date
        Protected _TaxCode As String
        Protected _GSTAmount As String
        Protected _ImportDutyAmount As String

        ''' <summary>
        ''' The freight charge with its own tax code and tax amounts, kept apart from the line's
        ''' item amounts. All but FreightTaxCode lose "$" through their properties.
        ''' </summary>
        Protected _FreightAmount As String
        Protected _FreightTaxCode As String
        Protected _FreightGSTAmount As String
        Protected _FreightImportDutyAmount As String


        ''' <summary>
        ''' Status, currency and payment terms. Among these only AmountPaid has "$" removed; the
        ''' rest, including ExchangeRate and PercentDiscount, are stored exactly as set.
        ''' </summary>
        Protected _PurchaseStatus As String
        Protected _CurrencyCode As String
        Protected _ExchangeRate As String
        Protected _PaymentIsDue As String
        Protected _DiscountDays As String
        Protected _BalanceDueDays As String
        Protected _PercentDiscount As String
        Protected _AmountPaid As String

        ''' <summary>
        ''' Text flag passed through unchanged. Nothing in this class reads it to choose between the
        ''' tax-inclusive and tax-exclusive amounts.
        ''' </summary>
        Protected _Inclusive As String


        ''' <summary>
        ''' Category plus ordered, received and billed values, held as text like Quantity.
        ''' </summary>
        Protected _Category As String
        Protected _Ordered As String
        Protected _Received As String
        Protected _Billed As String

        Protected _Location As String

        ''' <summary>
        ''' Card and record identifiers, which GetWriteFields lists last.
        ''' </summary>
        Protected _CardID As String
        Protected _RecordID As String

        ''' <summary>
        ''' Supplier table wrapper, created in the constructor against the supplier source and
        ''' import tables. It is protected so derived classes can reach it.
        ''' </summary>
        Protected _Supplier_object As SupplierCard

        Public Property CoLastName() As String
            Get
                Return _CoLastName
            End Get
            Set(ByVal value As String)
                _CoLastName = value
            End Set
        End Property

        Public Property FirstName() As String
            Get
                Return _FirstName
            End Get
            Set(ByVal value As String)
                _FirstName = value
            End Set
        End Property
        Public Property AddressLine1() As String
            Get
                Return _AddressLine1
            End Get
            Set(ByVal value As String)
                _AddressLine1 = value
            End Set
        End Property
        Public Property AddressLine2() As String
            Get
                Return _AddressLine2
            End Get
            Set(ByVal value As String)
                _AddressLine2 = value
            End Set
        End Property
        Public Property AddressLine3() As String
            Get
                Return _AddressLine3
            End Get
            Set(ByVal value As String)
                _AddressLine3 = value
            End Set
        End Property
        Public Property AddressLine4() As String
            Get
                Return _AddressLine4
            End Get
            Set(ByVal value As String)
                _AddressLine4 = value
            End Set
        End Property

        Public Property PurchaseNumber() As String
            Get
                Return _PurchaseNumber
            End Get
            Set(ByVal value As String)
                _PurchaseNumber = value
            End Set
        End Property
        ''' <summary>
        ''' Dates are typed, so an unset value is the Date default (midnight, 1 January of year 1)
        ''' rather than an empty string like the text fields.
        ''' </summary>
        Public Property PurchaseDate() As Date
            Get
                Return _PurchaseDate
            End Get
            Set(ByVal value As Date)
                _PurchaseDate = value
            End Set
        End Property
        Public Property SuppliersNumber() As String
            Get
                Return _SuppliersNumber
            End Get
            Set(ByVal value As String)
                _SuppliersNumber = value
            End Set
        End Property
        Public Property ShipVia() As String
            Get
                Return _ShipVia
            End Get
            Set(ByVal value As String)
                _ShipVia = value
            End Set
        End Property
        Public Property DeliveryStatus() As String
            Get
                Return _DeliveryStatus
            End Get
            Set(ByVal value As String)
                _DeliveryStatus = value
            End Set
        End Property
        Public Property ItemNumber() As String
            Get
                Return _ItemNumber
            End Get
            Set(ByVal value As String)
                _ItemNumber = value
            End Set
        End Property
        Public Property Quantity() As String
            Get
                Return _Quantity
            End Get
            Set(ByVal value As String)
                _Quantity = value
            End Set
        End Property
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                _Description = value
            End Set
        End Property
        ''' <summary>
        ''' Money properties strip "$" both on the way in and on the way out. Inside Get, assigning
        ''' to the property's own name sets the value returned, so no Return is needed. If the field
        ''' was never set it is Nothing, so Replace throws and the Catch returns "" instead. For
        ''' example, "$12.50" reads back as "12.50" and an unset price as "".
        ''' </summary>
        Public Property Price() As String
            Get
                Try
                    Price = _Price.Replace("$", "")
                Catch ex As Exception
                    Price = ""
                End Try

            End Get
            Set(ByVal value As String)
                ' A Nothing value makes Replace throw, and the empty Catch leaves the previous
                ' price in place. Setting Nothing therefore does not clear this field.
                Try
                    _Price = value.Replace("$", "")
                Catch ex As Exception

                End Try

            End Set
        End Property
        Public Property IncTaxPrice() As String
            Get
                Try
                    IncTaxPrice = _IncTaxPrice.Replace("$", "")
                Catch ex As Exception
                    IncTaxPrice = ""
                End Try

            End Get
            Set(ByVal value As String)
                Try
                    _IncTaxPrice = value.Replace("$", "")
                Catch ex As Exception

                End Try

            End Set
        End Property
        ''' <summary>
        ''' Follows the money pattern but strips "%", so "10%" is stored and returned as "10".
        ''' PercentDiscount below has no such cleanup.
        ''' </summary>
        Public Property Discount() As String
            Get
                Try
                    Discount = _Discount.Replace("%", "")
                Catch ex As Exception
                    Discount = ""
                End Try

            End Get
            Set(ByVal value As String)
                Try
                    _Discount = value.Replace("%", "")
                Catch ex As Exception

                End Try


            End Set
        End Property
        ''' <summary>
        ''' Same stripping as Price: "$1,200.00" becomes "1,200.00". Only the sign is removed, so
        ''' any thousands separator stays in the text.
        ''' </summary>
        Public Property Total() As String
            Get
                Try
                    Total = _Total.Replace("$", "")
                Catch ex As Exception
                    Total = ""
                End Try

            End Get
            Set(ByVal value As String)
                Try
                    _Total = value.Replace("$", "")
                Catch ex As Exception

                End Try

            End Set
        End Property
        Public Property IncTaxTotal() As String
            Get
                Try
                    IncTaxTotal = _IncTaxTotal.Replace("$", "")
                Catch ex As Exception
                    IncTaxTotal = ""
                End Try

            End Get
            Set(ByVal value As String)
                Try
                    _IncTaxTotal = value.Replace("$", "")
                Catch ex As Exception

                End Try

            End Set
        End Property
        Public Property Job() As String
            Get
                Return _Job
            End Get
            Set(ByVal value As String)
                _Job = value
            End Set
        End Property
        Public Property Comment() As String
            Get
                Return _Comment
            End Get
            Set(ByVal value As String)
                _Comment = value
            End Set
        End Property
        Public Property Memo() As String
            Get
                Return _Memo
            End Get
            Set(ByVal value As String)
                _Memo = value
            End Set
        End Property
        Public Property ShippingDate() As Date
            Get
                Return _ShippingDate
            End Get
            Set(ByVal value As Date)
                _ShippingDate = value
            End Set
        End Property
        Public Property TaxCode() As String
            Get
                Return _TaxCode
            End Get
            Set(ByVal value As String)
                _TaxCode = value
            End Set
        End Property
        ''' <summary>
        ''' Tax amounts follow Price: "$" is removed, "" is read when unset, and a Nothing value is
        ''' ignored on set.
        ''' </summary>
        Public Property GSTAmount() As String
            Get
                Try
                    GSTAmount = _GSTAmount.Replace("$", "")
                Catch ex As Exception
                    GSTAmount = ""
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    _GSTAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property
        Public Property ImportDutyAmount() As String
            Get
                Try
                    ImportDutyAmount = _ImportDutyAmount.Replace("$", "")
                Catch ex As Exception
                    ImportDutyAmount = ""
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    _ImportDutyAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property
        ''' <summary>
        ''' Freight amounts use the same get and set handling as Price, independent of the item
        ''' line's Total.
        ''' </summary>
        Public Property FreightAmount() As String
            Get
                Try
                    FreightAmount = _FreightAmount.Replace("$", "")
                Catch ex As Exception
                    FreightAmount = ""
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    _FreightAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property
        Public Property FreightTaxCode() As String
            Get
                Return _FreightTaxCode
            End Get
            Set(ByVal value As String)
                _FreightTaxCode = value
            End Set
        End Property
        Public Property FreightGSTAmount() As String
            Get
                Try
                    FreightGSTAmount = _FreightGSTAmount.Replace("$", "")
                Catch ex As Exception
                    FreightGSTAmount = ""
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    _FreightGSTAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property
        Public Property FreightImportDutyAmount() As String
            Get
                Try
                    FreightImportDutyAmount = _FreightImportDutyAmount.Replace("$", "")
                Catch ex As Exception
                    FreightImportDutyAmount = ""
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    _FreightImportDutyAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property
        Public Property PurchaseStatus() As String
            Get
                Return _PurchaseStatus
            End Get
            Set(ByVal value As String)
                _PurchaseStatus = value
            End Set
        End Property
        Public Property CurrencyCode() As String
            Get
                Return _CurrencyCode
            End Get
            Set(ByVal value As String)
                _CurrencyCode = value
            End Set
        End Property
        ''' <summary>
        ''' Held as given with no parsing, so a rate such as "1.0000" keeps its digits exactly.
        ''' </summary>
        Public Property ExchangeRate() As String
            Get
                Return _ExchangeRate
            End Get
            Set(ByVal value As String)
                _ExchangeRate = value
            End Set
        End Property
        Public Property PaymentIsDue() As String
            Get
                Return _PaymentIsDue
            End Get
            Set(ByVal value As String)
                _PaymentIsDue = value
            End Set
        End Property
        Public Property DiscountDays() As String
            Get
                Return _DiscountDays
            End Get
            Set(ByVal value As String)
                _DiscountDays = value
            End Set
        End Property
        Public Property BalanceDueDays() As String
            Get
                Return _BalanceDueDays
            End Get
            Set(ByVal value As String)
                _BalanceDueDays = value
            End Set
        End Property
        Public Property PercentDiscount() As String
            Get
                Return _PercentDiscount
            End Get
            Set(ByVal value As String)
                _PercentDiscount = value
            End Set
        End Property
        ''' <summary>
        ''' Reads like the other money properties, but its setter differs.
        ''' </summary>
        Public Property AmountPaid() As String
            Get
                Try
                    AmountPaid = _AmountPaid.Replace("$", "")
                Catch ex As Exception
                    AmountPaid = ""
                End Try
            End Get
            Set(ByVal value As String)
                ' Here a Nothing value is stored as "" instead of being ignored. AmountPaid can
                ' therefore be cleared by setting Nothing, while Price and the other amounts keep
                ' their old value.
                Try
                    _AmountPaid = value.Replace("$", "")
                Catch ex As Exception
                    ' This is the only setter in the class whose Catch overwrites the field,
                    ' leaving "" rather than the previous amount.
                    _AmountPaid = ""
                End Try

            End Set
        End Property

        Public Property Inclusive() As String
            Get
                Return _Inclusive
            End Get
            Set(ByVal value As String)
                _Inclusive = value
            End Set
        End Property
        Public Property Category() As String
            Get
                Return _Category
            End Get
            Set(ByVal value As String)
                _Category = value
            End Set
        End Property
        Public Property Ordered() As String
            Get
                Return _Ordered
            End Get
            Set(ByVal value As String)
                _Ordered = value
            End Set
        End Property
        Public Property Received() As String
            Get
                Return _Received
            End Get
            Set(ByVal value As String)
                _Received = value
            End Set
        End Property
        Public Property Billed() As String
            Get
                Return _Billed
            End Get
            Set(ByVal value As String)
                _Billed = value
            End Set
        End Property
        Public Property Location() As String
            Get
                Return _Location
            End Get
            Set(ByVal value As String)
                _Location = value
            End Set
        End Property

        Public Property CardID() As String
            Get
                Return _CardID
            End Get
            Set(ByVal value As String)
                _CardID = value
            End Set
        End Property
        Public Property RecordID() As String
            Get
                Return _RecordID
            End Get
            Set(ByVal value As String)
                _RecordID = value
            End Set
        End Property

        ''' <summary>
        ''' The defaults point at the purchase line source table, its PurchaseID key and the item
        ''' purchase import table. The fourth base argument is Nothing here, whereas ItemPurchase
        ''' forwards a caller-supplied object in that position to its own base.
        ''' </summary>
        Public Sub New(Optional ByVal sInputTable As String = "MYOB.ItemPurchaseLines",
                       Optional ByVal sRecordID As String = "PurchaseID",
                       Optional ByVal sOutputTable As String = "Myob.Import_Item_Purchases")
            MyBase.New(sInputTable, sRecordID, sOutputTable, Nothing)

            ' Each line builds its own SupplierCard, bound to the supplier source table, its
            ' CardRecordID key and the supplier import table. Creating many lines therefore
            ' creates as many supplier wrappers.
            _Supplier_object = New SupplierCard("MYOB.Suppliers",
                                        "CardRecordID",
                                        "Myob.Import_Supplier_Cards")
        End Sub

        ''' <summary>
        ''' Returns 46 names, one per property of this class, by splitting a single pipe-delimited
        ''' string, in the order written. Adding an exported column means adding both the property
        ''' and its name here.
        ''' </summary>
        Public Overrides Function GetWriteFields() As String()
            GetWriteFields = ("CoLastName|FirstName|" &
                            "AddressLine1|AddressLine2|AddressLine3|AddressLine4|PurchaseNumber|" &
                            "PurchaseDate|SuppliersNumber|ShipVia|DeliveryStatus|" &
                            "ItemNumber|Quantity|Description|Price|IncTaxPrice|Discount|Total|IncTaxTotal|Job|Comment|Memo|" &
                            "ShippingDate|TaxCode|" &
                            "GSTAmount|ImportDutyAmount|" &
                            "FreightAmount|" &
                            "FreightTaxCode|" &
                            "FreightGSTAmount|" &
                            "FreightImportDutyAmount|" &
                            "PurchaseStatus|CurrencyCode|ExchangeRate|" &
                            "PaymentIsDue|DiscountDays|BalanceDueDays|" &
                            "PercentDiscount|AmountPaid|Inclusive|Category|Ordered|Received|Billed|Location|" &
                            "CardID|" & "RecordID").Split("|")
        End Function

        Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "",
                                             Optional ByVal Ordering As String = "",
                                             Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
            ' When no ordering is given, rows come back sorted by the index field after passing it
            ' through SafeName.
            If Ordering = "" Then
                Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            End If
            ' strCriteria is inserted verbatim between the table name and the ORDER BY, so it must
            ' include its own WHERE keyword. _TRANSLATION_FIELDS follows "SELECT * " directly, so
            ' it has to be empty or start with a comma. With the defaults, criteria "WHERE
            ' PurchaseID = 7" gives SELECT * FROM MYOB.ItemPurchaseLines WHERE PurchaseID = 7,
            ' then ORDER BY the safe index name and a semicolon.
            Dim strSQL As String = "SELECT * " &
                                    _TRANSLATION_FIELDS &
                                    " FROM " & _INPUT_TABLE & " " &
                                    strCriteria & " " &
                                    Ordering & ";"


            ' Running the statement and producing the recordset are left to the inherited
            ' GetRecordset.
            Return GetRecordset(strSQL)
        End Function

        ''' <summary>
        ''' Builds the same string GetRecords runs but returns it without executing it. The two
        ''' methods must be changed together, or the text a caller inspects will differ from what is
        ''' actually queried.
        ''' </summary>
        Public Overrides Function getQuery(Optional ByVal strCriteria As String = "",
                                                    Optional ByVal Ordering As String = "",
                                                    Optional ByVal MakeSafe As Boolean = True) As String
            If Ordering = "" Then
                Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            End If
            Dim strSQL As String = "SELECT * " &
                                    _TRANSLATION_FIELDS &
                                    " FROM " & _INPUT_TABLE & " " &
                                    strCriteria & " " &
                                    Ordering & ";"


            Return strSQL
        End Function

        Public Overridable Function GetDetailedRecords(Optional ByVal strCriteria As String = "",
                                               Optional ByVal Ordering As String = "") As ADODB.Recordset
            If Ordering = "" Then
                ' Here the index field is wrapped directly in _FIELD_HEADER_START and
                ' _FIELD_HEADER_END instead of going through SafeName as in GetRecords. The name
                ' is also not qualified with the PurchaseLine alias.
                Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
            End If
            ' Each line is aliased PurchaseLine and left-joined to Items, Jobs and Taxcodes on
            ' their ID columns. Lines with no matching item, job or tax code still appear, with
            ' the added ItemNumber, JobNumber and TaxCode columns null. Criteria may refer to the
            ' aliases PurchaseLine, Item, Job and Tax.
            Dim strSQL As String = "SELECT PurchaseLine.* " & _TRANSLATION_FIELDS & ", Item.ItemNumber, Job.JobNumber, Tax.TaxCode " &
                                 "FROM " & _INPUT_TABLE & " AS PurchaseLine " &
                                 "LEFT JOIN MYOB.Items AS Item ON Item.ItemID = PurchaseLine.ItemID " &
                                 "LEFT JOIN MYOB.Jobs AS Job ON Job.JobID = PurchaseLine.JobID " &
                                 "LEFT JOIN MYOB.Taxcodes AS Tax ON Tax.TaxCodeID = PurchaseLine.TaxCodeID  " &
                                  strCriteria & " " &
                                  Ordering & ";"
            ' The joined statement goes through the same inherited GetRecordset as the plain
            ' query.
            Return GetRecordset(strSQL)
        End Function

    End Class

    ''' <summary>
    ''' Abstract item purchase that adds nothing to Purchase. Subclasses must supply all four
    ''' constructor arguments, including the line object.
    ''' </summary>
    Public MustInherit Class ItemPurchase
        Inherits Purchase


        Public Sub New(ByVal sInputTable As String,
                        ByVal sRecordID As String,
                        ByVal sOutputTable As String,
                        ByVal oPurchaseLine As Object)
            ' All four arguments go straight to Purchase. The line object is typed Object, so any
            ' line type compiles here, and only the base can check what it receives.
            MyBase.New(sInputTable, sRecordID, sOutputTable, oPurchaseLine)

        End Sub

    End Class

End Namespace
