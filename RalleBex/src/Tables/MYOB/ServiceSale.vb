' Models a service sale for MYOB: ServiceSaleLine holds the column values of one sale line, and
' ServiceSale is the header whose base class carries the attached lines and does the saving. Money
' and percent properties on a line strip "$" or "%" on both read and write, and read an unset
' value as empty text. ServiceSale reads from the fixed MYOB.Sales table. When AddPayment is set,
' its Store first totals the attached lines into one line's AmountPaid and then hands over to the
' base Store, so AddPayment and the lines must be in place before Store is called.
Namespace Tables.MYOB
	''' <summary>
	''' Flat container of sale-line columns; apart from the dollar and percent properties, every
	''' accessor stores and returns its value unchanged.
	''' </summary>
	Public Class ServiceSaleLine
		Inherits MYOB_Table

#Region " Class Vars "

		''' <summary>
		''' Fields are Protected, so a subclass that writes them directly skips the "$" and "%"
		''' stripping that the property setters apply.
		''' </summary>
		Protected _CoLastName As String
		Protected _FirstName As String
		Protected _AddressLine1 As String
		Protected _AddressLine2 As String
		Protected _AddressLine3 As String
		Protected _AddressLine4 As String
		Protected _InvoiceNumber As String
		''' <summary>
		''' Date fields hold Date's default value (1 January of year 1) until set; they are never
		''' Nothing.
		''' </summary>
		Protected _SaleDate As Date
		Protected _CustomersNumber As String
		Protected _ShipVia As String
		Protected _DeliveryStatus As String
		Protected _Description As String
		Protected _AccountNumber As String
		''' <summary>
		''' Money fields are text, so any arithmetic must parse them first, as ServiceSale.Store
		''' does with Val.
		''' </summary>
		Protected _Amount As String
		Protected _IncTaxAmount As String
		Protected _Job As String
		Protected _Comment As String
		Protected _Memo As String
		Protected _SalespersonLastName As String
		Protected _SalespersonFirstName As String
		Protected _ShippingDate As Date
		Protected _TaxCode As String
		Protected _GSTAmount As String
		Protected _FreightAmount As String
		Protected _FreightTaxCode As String
		Protected _FreightGSTAmount As String
		Protected _SaleStatus As String
		Protected _CurrencyCode As String
		Protected _ExchangeRate As String
		Protected _PaymentIsDue As String
		Protected _DiscountDays As String
		Protected _BalanceDueDays As String
		Protected _PercentDiscount As String
		Protected _PercentMonthlyCharge As String
		Protected _ReferralSource As String
		Protected _AmountPaid As String
		Protected _PaymentMethod As String
		Protected _PaymentNotes As String
		Protected _NameOnCard As String
		Protected _CardNumber As String
		Protected _ExpiryDate As Date
		Protected _AuthorisationCode As String
		Protected _DrawerChequeNumber As String
		Protected _Inclusive As String
		Protected _Category As String
		Protected _Location As String
		Protected _CardID As String
		Protected _RecordID As String

#End Region

#Region "Properties"

		Public Property CoLastName() As String
			Get
				Return _CoLastName
			End Get
			Set(ByVal Value As String)
				_CoLastName = Value
			End Set
		End Property

		Public Property FirstName() As String
			Get
				Return _FirstName
			End Get
			Set(ByVal Value As String)
				_FirstName = Value
			End Set
		End Property

		Public Property AddressLine1() As String
			Get
				Return _AddressLine1
			End Get
			Set(ByVal Value As String)
				_AddressLine1 = Value
			End Set
		End Property

		Public Property AddressLine2() As String
			Get
				Return _AddressLine2
			End Get
			Set(ByVal Value As String)
				_AddressLine2 = Value
			End Set
		End Property

		Public Property AddressLine3() As String
			Get
				Return _AddressLine3
			End Get
			Set(ByVal Value As String)
				_AddressLine3 = Value
			End Set
		End Property

		Public Property AddressLine4() As String
			Get
				Return _AddressLine4
			End Get
			Set(ByVal Value As String)
				_AddressLine4 = Value
			End Set
		End Property

		Public Property InvoiceNumber() As String
			Get
				Return _InvoiceNumber
			End Get
			Set(ByVal Value As String)
				_InvoiceNumber = Value
			End Set
		End Property

		Public Property SaleDate() As Date
			Get
				Return _SaleDate
			End Get
			Set(ByVal Value As Date)
				_SaleDate = Value
			End Set
		End Property

		Public Property CustomersNumber() As String
			Get
				Return _CustomersNumber
			End Get
			Set(ByVal Value As String)
				_CustomersNumber = Value
			End Set
		End Property

		Public Property ShipVia() As String
			Get
				Return _ShipVia
			End Get
			Set(ByVal Value As String)
				_ShipVia = Value
			End Set
		End Property

		Public Property DeliveryStatus() As String
			Get
				Return _DeliveryStatus
			End Get
			Set(ByVal Value As String)
				_DeliveryStatus = Value
			End Set
		End Property

		Public Property AccountNumber() As String
			Get
				Return _AccountNumber
			End Get
			Set(ByVal Value As String)
				_AccountNumber = Value
			End Set
		End Property

		Public Property Description() As String
			Get
				Return _Description
			End Get
			Set(ByVal Value As String)
				_Description = Value
			End Set
		End Property

		Public Property Amount() As String
			Get
				' Every "$" is stripped, so "$1,250.00" reads as "1,250.00"; when the field was
				' never set, Replace on Nothing throws and the Catch returns "" instead.
				Try
					Return _Amount.Replace("$", "")
				Catch ex As Exception
					Return ""
				End Try
			End Get
			Set(ByVal Value As String)
				' Setting Nothing throws inside Replace and the Catch swallows it, so the previous
				' value is kept rather than cleared.
				Try
					_Amount = Value.Replace("$", "")
				Catch ex As Exception
				End Try
			End Set
		End Property

		''' <summary>
		''' Same stripping as Amount; ServiceSale.Store adds this value for every attached line when
		''' it builds the payment total.
		''' </summary>
		Public Property IncTaxAmount() As String
			Get
				Try
					Return _IncTaxAmount.Replace("$", "")
				Catch ex As Exception
					Return ""
				End Try
			End Get
			Set(ByVal Value As String)
				Try
					_IncTaxAmount = Value.Replace("$", "")
				Catch ex As Exception
				End Try
			End Set
		End Property

		Public Property Job() As String
			Get
				Return _Job
			End Get
			Set(ByVal Value As String)
				_Job = Value
			End Set
		End Property

		Public Property Comment() As String
			Get
				Return _Comment
			End Get
			Set(ByVal Value As String)
				_Comment = Value
			End Set
		End Property

		Public Property Memo() As String
			Get
				Return _Memo
			End Get
			Set(ByVal Value As String)
				_Memo = Value
			End Set
		End Property

		Public Property SalespersonLastName() As String
			Get
				Return _SalespersonLastName
			End Get
			Set(ByVal Value As String)
				_SalespersonLastName = Value
			End Set
		End Property

		Public Property SalespersonFirstName() As String
			Get
				Return _SalespersonFirstName
			End Get
			Set(ByVal Value As String)
				_SalespersonFirstName = Value
			End Set
		End Property

		Public Property ShippingDate() As Date
			Get
				Return _ShippingDate
			End Get
			Set(ByVal Value As Date)
				_ShippingDate = Value
			End Set
		End Property

		Public Property TaxCode() As String
			Get
				Return _TaxCode
			End Get
			Set(ByVal Value As String)
				_TaxCode = Value
			End Set
		End Property

		Public Property GSTAmount() As String
			Get
				Try
					Return _GSTAmount.Replace("$", "")
				Catch ex As Exception
					Return ""
				End Try
			End Get
			Set(ByVal Value As String)
				Try
					_GSTAmount = Value.Replace("$", "")
				Catch ex As Exception
				End Try
			End Set
		End Property

		''' <summary>
		''' Store adds FreightAmount and FreightGSTAmount only while its running total is still
		''' zero, which normally means only from the first line.
		''' </summary>
		Public Property FreightAmount() As String
			Get
				Try
					Return _FreightAmount.Replace("$", "")
				Catch ex As Exception
					Return ""
				End Try
			End Get
			Set(ByVal Value As String)
				Try
					_FreightAmount = Value.Replace("$", "")
				Catch ex As Exception
				End Try
			End Set
		End Property

		Public Property FreightTaxCode() As String
			Get
				Return _FreightTaxCode
			End Get
			Set(ByVal Value As String)
				_FreightTaxCode = Value
			End Set
		End Property

		Public Property FreightGSTAmount() As String
			Get
				Try
					Return _FreightGSTAmount.Replace("$", "")
				Catch ex As Exception
					Return ""
				End Try
			End Get
			Set(ByVal Value As String)
				Try
					_FreightGSTAmount = Value.Replace("$", "")
				Catch ex As Exception
				End Try
			End Set
		End Property

		Public Property SaleStatus() As String
			Get
				Return _SaleStatus
			End Get
			Set(ByVal Value As String)
				_SaleStatus = Value
			End Set
		End Property

		Public Property CurrencyCode() As String
			Get
				Return _CurrencyCode
			End Get
			Set(ByVal Value As String)
				_CurrencyCode = Value
			End Set
		End Property

		Public Property ExchangeRate() As String
			Get
				Return _ExchangeRate
			End Get
			Set(ByVal Value As String)
				_ExchangeRate = Value
			End Set
		End Property

		Public Property PaymentIsDue() As String
			Get
				Return _PaymentIsDue
			End Get
			Set(ByVal Value As String)
				_PaymentIsDue = Value
			End Set
		End Property

		Public Property DiscountDays() As String
			Get
				Return _DiscountDays
			End Get
			Set(ByVal Value As String)
				_DiscountDays = Value
			End Set
		End Property

		Public Property BalanceDueDays() As String
			Get
				Return _BalanceDueDays
			End Get
			Set(ByVal Value As String)
				_BalanceDueDays = Value
			End Set
		End Property

		''' <summary>
		''' Strips "%" rather than "$", so "12.5%" is kept as "12.5", and an unset value reads as
		''' "".
		''' </summary>
		Public Property PercentDiscount() As String
			Get
				Try
					Return _PercentDiscount.Replace("%", "")
				Catch ex As Exception
					Return ""
				End Try
			End Get
			Set(ByVal Value As String)
				Try
					_PercentDiscount = Value.Replace("%", "")
				Catch ex As Exception

				End Try
			End Set
		End Property

		Public Property PercentMonthlyCharge() As String
			Get
				Return _PercentMonthlyCharge
			End Get
			Set(ByVal Value As String)
				_PercentMonthlyCharge = Value
			End Set
		End Property

		Public Property ReferralSource() As String
			Get
				Return _ReferralSource
			End Get
			Set(ByVal Value As String)
				_ReferralSource = Value
			End Set
		End Property

		''' <summary>
		''' Store writes the computed payment total here through CStr, so 176 becomes "176".
		''' </summary>
		Public Property AmountPaid() As String
			Get
				Try
					Return _AmountPaid.Replace("$", "")
				Catch ex As Exception
					Return ""
				End Try
			End Get
			Set(ByVal Value As String)
				Try
					_AmountPaid = Value.Replace("$", "")
				Catch ex As Exception
				End Try
			End Set
		End Property

		Public Property PaymentMethod() As String
			Get
				Return _PaymentMethod
			End Get
			Set(ByVal Value As String)
				_PaymentMethod = Value
			End Set
		End Property

		Public Property PaymentNotes() As String
			Get
				Return _PaymentNotes
			End Get
			Set(ByVal Value As String)
				_PaymentNotes = Value
			End Set
		End Property

		Public Property NameOnCard() As String
			Get
				Return _NameOnCard
			End Get
			Set(ByVal Value As String)
				_NameOnCard = Value
			End Set
		End Property

		Public Property CardNumber() As String
			Get
				Return _CardNumber
			End Get
			Set(ByVal Value As String)
				_CardNumber = Value
			End Set
		End Property

		Public Property ExpiryDate() As Date
			Get
				Return _ExpiryDate
			End Get
			Set(ByVal Value As Date)
				_ExpiryDate = Value
			End Set
		End Property

		Public Property AuthorisationCode() As String
			Get
				Return _AuthorisationCode
			End Get
			Set(ByVal Value As String)
				_AuthorisationCode = Value
			End Set
		End Property

		Public Property DrawerChequeNumber() As String
			Get
				Return _DrawerChequeNumber
			End Get
			Set(ByVal Value As String)
				_DrawerChequeNumber = Value
			End Set
		End Property

		Public Property Inclusive() As String
			Get
				Return _Inclusive
			End Get
			Set(ByVal Value As String)
				_Inclusive = Value
			End Set
		End Property

		Public Property Category() As String
			Get
				Return _Category
			End Get
			Set(ByVal Value As String)
				_Category = Value
			End Set
		End Property

		Public Property Location() As String
			Get
				Return _Location
			End Get
			Set(ByVal Value As String)
				_Location = Value
			End Set
		End Property

		Public Property CardID() As String
			Get
				Return _CardID
			End Get
			Set(ByVal Value As String)
				_CardID = Value
			End Set
		End Property

		Public Property RecordID() As String
			Get
				Return _RecordID
			End Get
			Set(ByVal Value As String)
				_RecordID = Value
			End Set
		End Property

#End Region

#Region " Constructors "

		Public Sub New(ByVal sInputTable As String, ByVal sRecordID As String, ByVal sOutputTable As String)
			' A line passes Nothing as the base's fourth argument, so it carries no nested line
			' object of its own.
			MyBase.New(sInputTable, sRecordID, sOutputTable, Nothing)
		End Sub

#End Region

	End Class

	''' <summary>
	''' Sale header built on ML_MYOB_Table; the line object given to the constructor goes to the
	''' base, and AddPayment decides whether Store fills in a payment first.
	''' </summary>
	Public Class ServiceSale
		Inherits ML_MYOB_Table

#Region " Class Vars "

		''' <summary>
		''' False by default, so Store skips the payment step unless a caller sets it.
		''' </summary>
		Protected _AddPayment As Boolean = False

#End Region

#Region "Properties"

		Public Property AddPayment() As Boolean
			Get
				Return _AddPayment
			End Get
			Set(ByVal Value As Boolean)
				_AddPayment = Value
			End Set
		End Property

#End Region

#Region " Constructors "

		Public Sub New(ByVal sInputTable As String, ByVal sRecordID As String, ByVal sOutputTable As String, ByVal SaleLine As Object)
			MyBase.New(sInputTable, sRecordID, sOutputTable, SaleLine)
		End Sub

#End Region

#Region " GetRecords Functions "

		''' <summary>
		''' Always queries MYOB.Sales. strCriteria is inserted verbatim, so it must carry its own
		''' WHERE keyword, and a non-empty Ordering must start with ORDER BY itself.
		''' </summary>
		Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

			' Default ordering is by the base index field passed through SafeName.
			If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)

			' With strCriteria "WHERE ..." and no Ordering, the text sent is SELECT * FROM
			' MYOB.Sales WHERE ... ORDER BY <index field>;.
			Return Common.DatabaseFunctions.GetMYOBRecordset("SELECT * FROM MYOB.Sales " & strCriteria & " " & Ordering & ";", 0)

		End Function

#End Region

#Region "Store Function"

		Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean

			' Starts True and can only turn False, so the result is True only when both the
			' payment step and the base Store succeed.
			Dim bSuccess As Boolean = True
			Try
				If _AddPayment Then
					' Val reads the leading number of each text amount and gives 0 for empty text.
					Dim PayAmount As Double = 0
					For Each oLine As MYOB_19.ServiceSaleLine In AttachedLines
						If PayAmount = 0 Then
							PayAmount = Val(oLine.FreightAmount) + Val(oLine.FreightGSTAmount)
						End If
						PayAmount += Val(oLine.IncTaxAmount)
					Next
					' The whole total goes on the line at index 1 of AttachedLines rather than
					' being spread across lines; with no attached lines this lookup throws and
					' lands in the Catch.
					CType(AttachedLines.Item(1), MYOB_19.ServiceSaleLine).AmountPaid = CStr(PayAmount)
				End If
			Catch ex As Exception
				' Any failure here is logged as a minor error and marks the result False,
				' including an attached line that is not a MYOB_19.ServiceSaleLine, but it does
				' not stop the save below.
				Common.DatabaseFunctions._LogErrors.AddGenericError(ex, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod.Name, _
					  ErrorSeverity.MinorError, "Error attaching payment to order", "")
				bSuccess = False
			End Try

			' The base Store runs whether or not the payment step worked, so a sale can be saved
			' without its payment; the three arguments are passed through unchanged.
			If Not MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent) Then
				bSuccess = False
			End If

			Return bSuccess

		End Function

#End Region

	End Class
End Namespace
