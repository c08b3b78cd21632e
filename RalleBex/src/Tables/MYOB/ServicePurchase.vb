Namespace Tables.MYOB
    ''' <summary>
    ''' One line of a service purchase. It reads MYOB.ServicePurchaseLines keyed on
    ''' ServicePurchaseLineID and writes to Myob.Import_Service_Purchases. Money fields are kept as
    ''' text with any "$" removed.
    ''' </summary>
    Public Class ServicePurchaseLine
        Inherits MYOB.MYOB_Table

#Region " Class Globals "

        ''' <summary>
        ''' Backing fields for the properties below. All are String except _PurchaseDate and
        ''' _ShippingDate. An unset text field therefore reads back as Nothing, not "". The
        ''' exceptions are the money and percent properties other than FreightIncTaxAmount, whose
        ''' getters return "" in that case.
        ''' </summary>
        Private _CoLastName As String
        Private _FirstName As String
        Private _AddressLine1 As String
        Private _AddressLine2 As String
        Private _AddressLine3 As String
        Private _AddressLine4 As String
        Private _PurchaseNumber As String
        ''' <summary>
        ''' DateTime fields default to the minimum DateTime value when never set.
        ''' </summary>
        Private _PurchaseDate As DateTime
        Private _SuppliersNumber As String
        Private _ShipVia As String
        Private _DeliveryStatus As String
        Private _Description As String
        Private _AccountNumber As String
        ''' <summary>
        ''' _ExTaxAmount and _IncTaxAmount hold text, not numbers, so no parsing or rounding happens
        ''' here. For example, "$1,250.00" is stored as "1,250.00", keeping the thousands comma and
        ''' removing only the dollar sign.
        ''' </summary>
        Private _ExTaxAmount As String
        Private _IncTaxAmount As String
        Private _Job As String
        Private _Comment As String
        Private _Memo As String
        ''' <summary>
        ''' Like _PurchaseDate, an unset _ShippingDate holds DateTime.MinValue because DateTime is a
        ''' value type, so the class cannot tell "never set" apart from an explicit minimum date.
        ''' </summary>
        Private _ShippingDate As DateTime
        Private _TaxCode As String
        ''' <summary>
        ''' _GSTAmount, _ImportDutyAmount and the freight amounts below lose "$" when assigned
        ''' through their properties. Their getters strip "$" again, so reads never show a dollar
        ''' sign even if the field holds one.
        ''' </summary>
        Private _GSTAmount As String
        Private _ImportDutyAmount As String
        Private _FreightAmount As String
        Private _FreightTaxCode As String
        Private _FreightGSTAmount As String
        Private _FreightImportDutyAmount As String
        Private _PurchaseStatus As String
        Private _CurrencyCode As String
        Private _ExchangeRate As String
        Private _PaymentIsDue As String
        Private _DiscountDays As String
        Private _BalanceDueDays As String
        Private _PercentDiscount As String
        Private _AmountPaid As String
        Private _Inclusive As String
        Private _Category As String
        Private _Ordered As String
        Private _Received As String
        Private _Billed As String
        Private _Location As String
        ''' <summary>
        ''' _CardID and _RecordID are the last two names in GetWriteFields, so they take the final
        ''' two positions of the returned write list.
        ''' </summary>
        Private _CardID As String
        Private _RecordID As String

#End Region

#Region " Properties "

        ''' <summary>
        ''' CoLastName, FirstName and AddressLine1 to AddressLine4 are plain pass-through properties
        ''' with no trimming or checks. They open the write list in this same order.
        ''' </summary>
        Public Property CoLastName() As String
            Get
                Return _CoLastName
            End Get
            Set(value As String)
                _CoLastName = value
            End Set
        End Property

        Public Property FirstName() As String
            Get
                Return _FirstName
            End Get
            Set(value As String)
                _FirstName = value
            End Set
        End Property

        Public Property AddressLine1() As String
            Get
                Return _AddressLine1
            End Get
            Set(value As String)
                _AddressLine1 = value
            End Set
        End Property

        Public Property AddressLine2() As String
            Get
                Return _AddressLine2
            End Get
            Set(value As String)
                _AddressLine2 = value
            End Set
        End Property

        Public Property AddressLine3() As String
            Get
                Return _AddressLine3
            End Get
            Set(value As String)
                _AddressLine3 = value
            End Set
        End Property

        Public Property AddressLine4() As String
            Get
                Return _AddressLine4
            End Get
            Set(value As String)
                _AddressLine4 = value
            End Set
        End Property

        Public Property PurchaseNumber() As String
            Get
                Return _PurchaseNumber
            End Get
            Set(value As String)
                _PurchaseNumber = value
            End Set
        End Property

        ''' <summary>
        ''' PurchaseDate and ShippingDate are the only DateTime members in the write list. If a line
        ''' goes through ML_MYOB_Table.FieldValues, an unset date compares equal to Nothing under
        ''' late binding and is not numeric, so it is written as null. Any other date is formatted
        ''' by clPrisaVel.AccessDate.
        ''' </summary>
        Public Property PurchaseDate() As DateTime
            Get
                Return _PurchaseDate
            End Get
            Set(value As DateTime)
                _PurchaseDate = value
            End Set
        End Property

        Public Property SuppliersNumber() As String
            Get
                Return _SuppliersNumber
            End Get
            Set(value As String)
                _SuppliersNumber = value
            End Set
        End Property

        Public Property ShipVia() As String
            Get
                Return _ShipVia
            End Get
            Set(value As String)
                _ShipVia = value
            End Set
        End Property

        Public Property DeliveryStatus() As String
            Get
                Return _DeliveryStatus
            End Get
            Set(Value As String)
                _DeliveryStatus = Value
            End Set
        End Property

        Public Property AccountNumber() As String
            Get
                Return _AccountNumber
            End Get
            Set(value As String)
                _AccountNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Description is declared after AccountNumber but comes before it in GetWriteFields.
        ''' Callers of GetWriteFields get the order of that string, not this declaration order.
        ''' </summary>
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(value As String)
                _Description = value
            End Set
        End Property

        ''' <summary>
        ''' "$" is stripped both ways, so "$8.00" is kept as "8.00". A stored Nothing makes the
        ''' getter return "". Setting Nothing keeps the previous value because the exception is
        ''' caught.
        ''' </summary>
        Public Property ExTaxAmount() As String
            Get
                Try
                    Return _ExTaxAmount.Replace("$", "")
                Catch ex As Exception
                    Return ""
                End Try
            End Get
            Set(value As String)
                Try
                    _ExTaxAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property

        ''' <summary>
        ''' Same "$" stripping and Nothing handling as ExTaxAmount.
        ''' </summary>
        Public Property IncTaxAmount() As String
            Get
                Try
                    Return _IncTaxAmount.Replace("$", "")
                Catch ex As Exception
                    Return ""
                End Try

            End Get
            Set(value As String)
                Try
                    _IncTaxAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property

        Public Property Job() As String
            Get
                Return _Job
            End Get
            Set(value As String)
                _Job = value
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return _Comment
            End Get
            Set(value As String)
                _Comment = value
            End Set
        End Property

        Public Property Memo() As String
            Get
                Return _Memo
            End Get
            Set(value As String)
                _Memo = value
            End Set
        End Property

        Public Property ShippingDate() As DateTime
            Get
                Return _ShippingDate
            End Get
            Set(value As DateTime)
                _ShippingDate = value
            End Set
        End Property

        Public Property TaxCode() As String
            Get
                Return _TaxCode
            End Get
            Set(value As String)
                _TaxCode = value
            End Set
        End Property

        ''' <summary>
        ''' Same "$" stripping and Nothing handling as ExTaxAmount.
        ''' </summary>
        Public Property GSTAmount() As String
            Get
                Try
                    Return _GSTAmount.Replace("$", "")
                Catch ex As Exception
                    Return ""
                End Try

            End Get
            Set(value As String)
                Try
                    _GSTAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property

        ''' <summary>
        ''' Same "$" stripping and Nothing handling as ExTaxAmount.
        ''' </summary>
        Public Property ImportDutyAmount() As String
            Get
                Try
                    Return _ImportDutyAmount.Replace("$", "")
                Catch ex As Exception
                    Return ""
                End Try
            End Get
            Set(value As String)
                Try
                    _ImportDutyAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property

        ''' <summary>
        ''' Same "$" stripping and Nothing handling as ExTaxAmount. FreightAmount is absent from
        ''' GetWriteFields, so a value set here is not among the returned write fields.
        ''' FreightExTaxAmount and FreightIncTaxAmount are the freight amounts listed there.
        ''' </summary>
        Public Property FreightAmount() As String
            Get
                Try
                    Return _FreightAmount.Replace("$", "")
                Catch ex As Exception
                    Return ""
                End Try
            End Get
            Set(value As String)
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
            Set(value As String)
                _FreightTaxCode = value
            End Set
        End Property

        ''' <summary>
        ''' Same Try-based handling as ExTaxAmount. Reading while Nothing gives "", and assigning
        ''' Nothing leaves the previous value in place because the exception is caught.
        ''' </summary>
        Public Property FreightGSTAmount() As String
            Get
                Try
                    Return _FreightGSTAmount.Replace("$", "")
                Catch ex As Exception
                    Return ""
                End Try
            End Get
            Set(value As String)
                Try
                    _FreightGSTAmount = value.Replace("$", "")
                Catch ex As Exception

                End Try
            End Set
        End Property

        ''' <summary>
        ''' Follows the same pattern. For example, setting "$12.50" stores "12.50", and reading it
        ''' back also gives "12.50".
        ''' </summary>
        Public Property FreightImportDutyAmount() As String
            Get
                Try
                    Return _FreightImportDutyAmount.Replace("$", "")
                Catch ex As Exception
                    Return ""
                End Try
            End Get
            Set(value As String)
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
            Set(value As String)
                _PurchaseStatus = value
            End Set
        End Property

        Public Property CurrencyCode() As String
            Get
                Return _CurrencyCode
            End Get
            Set(value As String)
                _CurrencyCode = value
            End Set
        End Property

        ''' <summary>
        ''' ExchangeRate is kept exactly as given, with no "$" or "%" stripping. A value such as
        ''' "1.05" passes through unchanged.
        ''' </summary>
        Public Property ExchangeRate() As String
            Get
                Return _ExchangeRate
            End Get
            Set(value As String)
                _ExchangeRate = value
            End Set
        End Property

        ''' <summary>
        ''' PaymentIsDue, DiscountDays and BalanceDueDays are stored as text without checks, so a
        ''' non-numeric day count is accepted here and passed on as it is.
        ''' </summary>
        Public Property PaymentIsDue() As String
            Get
                Return _PaymentIsDue
            End Get
            Set(value As String)
                _PaymentIsDue = value
            End Set
        End Property

        Public Property DiscountDays() As String
            Get
                Return _DiscountDays
            End Get
            Set(value As String)
                _DiscountDays = value
            End Set
        End Property

        Public Property BalanceDueDays() As String
            Get
                Return _BalanceDueDays
            End Get
            Set(value As String)
                _BalanceDueDays = value
            End Set
        End Property

        ''' <summary>
        ''' This property has no Try block. Reading it before a value is set returns "". Setting
        ''' Nothing throws NullReferenceException to the caller. "5%" is kept as "5".
        ''' </summary>
        Public Property PercentDiscount() As String
            Get
                Return If(_PercentDiscount, "").Replace("%", "")
            End Get
            Set(value As String)
                _PercentDiscount = value.Replace("%", "")
            End Set
        End Property

        ''' <summary>
        ''' No Try block. Storing a Nothing value throws; reading it while Nothing returns "".
        ''' </summary>
        Public Property AmountPaid() As String
            Get
                Return If(_AmountPaid, "").Replace("$", "")
            End Get
            Set(value As String)
                _AmountPaid = value.Replace("$", "")
            End Set
        End Property

        ''' <summary>
        ''' Inclusive is declared late among the properties but sits seventh in GetWriteFields,
        ''' right after AddressLine4.
        ''' </summary>
        Public Property Inclusive() As String
            Get
                Return _Inclusive
            End Get
            Set(value As String)
                _Inclusive = value
            End Set
        End Property

        Public Property Category() As String
            Get
                Return _Category
            End Get
            Set(value As String)
                _Category = value
            End Set
        End Property

        Public Property Ordered() As String
            Get
                Return _Ordered
            End Get
            Set(value As String)
                _Ordered = value
            End Set
        End Property

        Public Property Received() As String
            Get
                Return _Received
            End Get
            Set(value As String)
                _Received = value
            End Set
        End Property

        Public Property Billed() As String
            Get
                Return _Billed
            End Get
            Set(value As String)
                _Billed = value
            End Set
        End Property

        Public Property Location() As String
            Get
                Return _Location
            End Get
            Set(value As String)
                _Location = value
            End Set
        End Property

        Public Property CardID() As String
            Get
                Return _CardID
            End Get
            Set(value As String)
                _CardID = value
            End Set
        End Property

        Public Property RecordID() As String
            Get
                Return _RecordID
            End Get
            Set(value As String)
                _RecordID = value
            End Set
        End Property

        ''' <summary>
        ''' This field and FreightIncTaxAmount below are part of the write list. The getter strips
        ''' "$" and returns "" while the value is Nothing.
        ''' </summary>
        Protected _FreightExTaxAmount As String
        ''' <summary>
        ''' This setter has no Try block, unlike the Try-based money properties. Assigning Nothing
        ''' throws NullReferenceException to the caller instead of keeping the old value.
        ''' </summary>
        Public Property FreightExTaxAmount() As String
            Get
                Return If(_FreightExTaxAmount, "").Replace("$", "")
            End Get
            Set(value As String)
                _FreightExTaxAmount = value.Replace("$", "")
            End Set
        End Property

        Protected _FreightIncTaxAmount As String
        ''' <summary>
        ''' "$" is stripped only when set, so values passed through this property never contain "$".
        ''' Reading it before a value is set returns Nothing, with no exception.
        ''' </summary>
        Public Property FreightIncTaxAmount() As String
            Get
                Return _FreightIncTaxAmount
            End Get
            Set(value As String)
                ' value.Replace runs with no guard, so assigning Nothing throws
                ' NullReferenceException here, even though reading an unset value does not.
                _FreightIncTaxAmount = value.Replace("$", "")
            End Set
        End Property
#End Region

#Region "Constructors"

        Public Sub New()
            ' Nothing as line type stops construction here. Otherwise ServicePurchase and
            ' ServicePurchaseLine would keep creating each other.
            MyBase.New("MYOB.ServicePurchaseLines", "ServicePurchaseLineID", "Myob.Import_Service_Purchases", Nothing)
        End Sub
#End Region

        ''' <summary>
        ''' Names and order of the fields in the write list for the import table, split on "|".
        ''' Location, Ordered, Received and Billed are not in it. A new property must be added to
        ''' this string to appear in the list.
        ''' </summary>
        Public Overrides Function GetWriteFields() As String()
            ' The list has 39 names, and each matches a property of this class, so renaming a
            ' property without updating this string breaks that match. FreightAmount is also
            ' absent. The three pieces are joined before Split, so each piece except the last must
            ' end with "|" or two names would merge into one.
            Return ("CoLastName|FirstName|AddressLine1|AddressLine2|AddressLine3|AddressLine4|Inclusive|PurchaseNumber|PurchaseDate|SuppliersNumber|ShipVia|" & _
                "DeliveryStatus|Description|AccountNumber|ExTaxAmount|IncTaxAmount|Job|Comment|Memo|ShippingDate|TaxCode|GSTAmount|ImportDutyAmount|" & _
                "FreightExTaxAmount|FreightIncTaxAmount|FreightTaxCode|FreightGSTAmount|FreightImportDutyAmount|PurchaseStatus|CurrencyCode|" & _
                "ExchangeRate|PaymentIsDue|DiscountDays|BalanceDueDays|PercentDiscount|AmountPaid|Category|CardID|RecordID").Split("|"c)
        End Function

        ''' <summary>
        ''' Returns a new, empty ServicePurchase on every call, not the header this line was loaded
        ''' with.
        ''' </summary>
        Public Overrides Function getParent() As MYOB.ML_MYOB_Table
            ' Each call builds a ServicePurchase plus the ServicePurchaseLine its constructor
            ' creates, which is two new objects. Anything set on the returned header is lost
            ' unless the caller keeps that reference.
            Return New ServicePurchase
        End Function
    End Class

    ''' <summary>
    ''' Header for a service purchase. It uses the same tables and key as its line class.
    ''' </summary>
    Public Class ServicePurchase
        Inherits MYOB.ML_MYOB_Table

        ''' <summary>
        ''' Lines are attached with AddLine and written by the inherited Store in one INSERT. Each
        ''' attached object is read by property name through CallByName. If a name is missing on an
        ''' object, CallByName throws, and Store catches the exception, logs it and returns False.
        ''' If this output name reaches Store unchanged, the case-insensitive "MYOB." test there
        ''' removes the first five characters, leaving Import_Service_Purchases.
        ''' </summary>
        Public Sub New()
            ' A new line instance is made for every purchase. That line's own constructor passes
            ' Nothing, so the pair does not recurse.
            MyBase.New("MYOB.ServicePurchaseLines", "ServicePurchaseLineID", "Myob.Import_Service_Purchases", New ServicePurchaseLine)
        End Sub

    End Class
End Namespace
