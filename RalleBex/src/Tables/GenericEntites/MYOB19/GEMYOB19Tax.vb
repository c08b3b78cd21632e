' Adapts the generic tax, address, sale, customer, manufacturer, department and item entities to
' recordsets with fixed column names. Each constructor builds a new map from entity property names
' to recordset column names. Each LoadRecordset override calls the base LoadRecordset first, then
' reads further columns by name to fill fields the map does not cover. Any exception inside an
' override makes it return False instead of propagating, even if the base load had succeeded.
Imports ADODB
Imports PrisaVel
Imports RalleBex.clsModMain


Namespace Tables.GenericEntites.MYOB19
	Public Class GEMYOB19Tax
		Inherits GETax

		Public Sub New()

			' A fresh collection is assigned, so the map holds only the entries added below.
			Me.nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection

			Me.nvcRecordsetMapString.Add("internalIdField", "TaxCodeID")
			Me.nvcRecordsetMapString.Add("tax_code", "TaxCode")
			Me.nvcRecordsetMapString.Add("tax_name", "TaxCodeDescription")
			' tax_name and tax_description both name the TaxCodeDescription column.
			Me.nvcRecordsetMapString.Add("tax_description", "TaxCodeDescription")
			Me.nvcRecordsetMapString.Add("tax_percentage_rate", "TaxPercentageRate")
			Me.nvcRecordsetMapString.Add("tax_threshold", "TaxThreshold")
			Me.nvcRecordsetMapString.Add("tax_code_type", "TaxCodeTypeID")
		End Sub
		''' <summary>
		''' Only wraps the base load, so a thrown exception becomes a False result.
		''' </summary>
		Public Overrides Function LoadRecordset(rstRecordset As ADODB.Recordset) As Boolean
			Try
				'Calling the base load recordset method
				Return MyBase.LoadRecordset(rstRecordset)
			Catch ex As Exception
				Return False
			End Try
		End Function

	End Class

	Public Class GEMYOB19Address
		Inherits GEAddress

		Public Sub New()
			nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection

			Me.nvcRecordsetMapString.Add("internal_id", "AddressID")
			Me.nvcRecordsetMapString.Add("address_line_1", "StreetLine1")
			Me.nvcRecordsetMapString.Add("address_line_2", "StreetLine2")
			Me.nvcRecordsetMapString.Add("address_line_3", "StreetLine3")
			Me.nvcRecordsetMapString.Add("address_line_4", "StreetLine4")
			Me.nvcRecordsetMapString.Add("city_name", "City")
			Me.nvcRecordsetMapString.Add("state_name", "State")
			Me.nvcRecordsetMapString.Add("post_code", "Postcode")
			Me.nvcRecordsetMapString.Add("country_name", "Country")

		End Sub

		''' <summary>
		''' As for tax codes, the base load's result is returned and any exception becomes False.
		''' </summary>
		Public Overrides Function LoadRecordset(rstRecordset As Recordset) As Boolean
			Try
				'Calling the base load recordset method
				Return MyBase.LoadRecordset(rstRecordset)
			Catch ex As Exception
				Return False
			End Try
		End Function
	End Class

	Public Class GEMYOB19Sale
		Inherits GESale

		Public dTaxRate As Double = 0.0
		Public sSpecialLevel As String = ""
		Public sMYOFile As String
		Public Sub New()
			nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection

			Me.nvcRecordsetMapString.Add("internal_id", "SaleID")
			Me.nvcRecordsetMapString.Add("document_number", "InvoiceNumber")
			Me.nvcRecordsetMapString.Add("cust_po_number", "CustomerPONumber")
			Me.nvcRecordsetMapString.Add("sale_date", "InvoiceDate")
			Me.nvcRecordsetMapString.Add("freight_exclusive_amount", "TaxExclusiveFreight")
			Me.nvcRecordsetMapString.Add("freight_inclusive_amount", "TaxInclusiveFreight")
			Me.nvcRecordsetMapString.Add("sale_exclusive_total_lines", "TotalLines")
			Me.nvcRecordsetMapString.Add("sale_memo", "Memo")
			Me.nvcRecordsetMapString.Add("sale_comment", "Comment")


		End Sub

		''' <summary>
		''' The base result is kept and returned only if every direct column read below succeeds; a
		''' missing column or failed conversion returns False.
		''' </summary>
		Public Overrides Function LoadRecordset(rstRecordset As Recordset) As Boolean

			Try
				'Calling the base load recordset method
				Dim bLoadResult As Boolean = MyBase.LoadRecordset(rstRecordset)

				'Customer Entity Object
				Me.customer_entity = New GECustomerEntity
				' Only the id comes from CardRecordID; the rest of the customer object keeps its
				' defaults.
				Me.customer_entity.internal_id = rstRecordset.Fields("CardRecordID").Value

				' The ship-to address gets only its four street lines; city, state, postcode and
				' country are not set here.
				shipping_address = New GEAddress
				With shipping_address
					.address_line_1 = rstRecordset.Fields("ShipToAddressLine1").Value
					.address_line_2 = rstRecordset.Fields("ShipToAddressLine2").Value
					.address_line_3 = rstRecordset.Fields("ShipToAddressLine3").Value
					.address_line_4 = rstRecordset.Fields("ShipToAddressLine4").Value
				End With

				' A payment object is created only for a positive TotalPaid; zero or a negative
				' amount leaves payment untouched.
				If rstRecordset.Fields("TotalPaid").Value > 0 Then

					Me.payment = New GEPayment
					Me.payment.payment_amount = rstRecordset.Fields("TotalPaid").Value
				End If
				' The test is case-insensitive, so "y" and "Y" give True; any other value,
				' including an empty one, gives False.
				If rstRecordset.Fields("IsTaxInclusive").Value.ToString.ToUpper = "Y" Then
					Me.isInclusive = True
				Else
					Me.isInclusive = False
				End If


				'Item = Services, Will be Record type  S
				'Item = Item Tracking, Will be Record type  I
				'Item = Professional Sale, Will be Record type  P
				'Item = Miscellaneous Sale, Will be record type M
				'Item = Time/Billing, Will be record type  T

				Select Case rstRecordset.Fields("InvoiceTypeID").Value.ToString.ToUpper

					' A code not listed in these cases leaves _sale_type unchanged.
					Case "S"
						Me._sale_type = GESaleType.ServiceSale

					Case "I"
						Me._sale_type = GESaleType.ItemSale

					Case "P"
						Me._sale_type = GESaleType.Professional

					Case "M"
						Me._sale_type = GESaleType.Miscellaneous

					Case "T"
						Me._sale_type = GESaleType.TimeBilling

				End Select
				Return bLoadResult

			Catch ex As Exception
				Return False
			End Try
		End Function


	End Class

	Public Class GEMYOB19Customer
		Inherits GECustomerEntity
		Public dTaxRate As Double = 0.0
		Public sSpecialLevel As String = ""

		Public sMYOFile As String
		Public Sub New()

			Me.nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection

			Me.nvcRecordsetMapString.Add("last_name", "LastName")
			Me.nvcRecordsetMapString.Add("first_name", "FirstName")
			' company_name is mapped for every card, but LoadRecordset clears it for individuals.
			Me.nvcRecordsetMapString.Add("company_name", "Name")

			Me.nvcRecordsetMapString.Add("internal_id", "CardRecordID")
			Me.nvcRecordsetMapString.Add("external_id", "CardIdentification")
			Me.nvcRecordsetMapString.Add("custom_field_1", "CustomField1")
			Me.nvcRecordsetMapString.Add("custom_field_2", "CustomField2")
			Me.nvcRecordsetMapString.Add("custom_field_3", "CustomField3")
			Me.nvcRecordsetMapString.Add("custom_list_1", "CustomList1ID")
			Me.nvcRecordsetMapString.Add("custom_list_2", "CustomList2ID")
			Me.nvcRecordsetMapString.Add("custom_list_3", "CustomList3ID")
			Me.nvcRecordsetMapString.Add("credit_limit", "CreditLimit")
			Me.nvcRecordsetMapString.Add("current_balance", "CurrentBalance")
			Me.nvcRecordsetMapString.Add("identifiers", "Identifiers")
			Me.nvcRecordsetMapString.Add("printing_status", "InvoiceDeliveryID")
			Me.nvcRecordsetMapString.Add("version", "ChangeControl")
		End Sub

		''' <summary>
		''' Runs the base load, then settles individual-versus-company naming, credit hold and fresh
		''' contacts and terms.
		''' </summary>
		Public Overrides Function LoadRecordset(rstRecordset As ADODB.Recordset) As Boolean
			Try

				Dim bLoadResult As Boolean = MyBase.LoadRecordset(rstRecordset)
				' Contacts are replaced with an empty list on every load, discarding any earlier
				' list.
				Me.contacts = New List(Of GEContactEntity)
				entity_number = rstRecordset.Fields("CardIdentification").Value

				' Trimmed and upper-cased, so " y " counts as an individual; individuals keep
				' first and last name and lose company_name, and companies lose the personal
				' names.
				If rstRecordset.Fields("IsIndividual").Value.ToString.Trim.ToUpper = "Y" Then
					company_name = Nothing
					is_individual = True

				Else
					first_name = Nothing
					last_name = Nothing
					is_individual = False
				End If

				' Terms are always reset to a new, empty GETerms.
				customer_terms = New GETerms

				' Unlike IsIndividual, this value is not trimmed, so " Y" gives False.
				If rstRecordset.Fields("OnHold").Value.ToString.ToUpper = "Y" Then
					Me.on_credit_hold = True
				Else
					Me.on_credit_hold = False
				End If


				Return bLoadResult

			Catch ex As Exception
				Return False
			End Try
		End Function

	End Class

	''' <summary>
	''' MyBase.New runs first, then the map is replaced so the display name and id come from the
	''' custom list text and id columns; the inherited load is used unchanged.
	''' </summary>
	Public Class GEMYOB19Manufacturer
		Inherits GEManufacturer

		Public Sub New()

			MyBase.New()
			Me.nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection


			Me.nvcRecordsetMapString.Add("displayNameField", "CustomListText")
			Me.nvcRecordsetMapString.Add("internalIDField", "CustomListID")
		End Sub

	End Class

	''' <summary>
	''' Uses the same custom list columns as the manufacturer mapping.
	''' </summary>
	Public Class GEMYOB19Department
		Inherits GEDepartment
		Public Sub New()

			MyBase.New()
			Me.nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection
			Me.nvcRecordsetMapString.Add("displayNameField", "CustomListText")
			Me.nvcRecordsetMapString.Add("internalIDField", "CustomListID")
		End Sub
	End Class

	''' <summary>
	''' The integer fields choose which numbered CustomListN or CustomFieldN columns hold category,
	''' weight and dimension data; a value of 0 turns that step off in LoadRecordset.
	''' </summary>
	Public Class GEMYOB19Item
		Inherits GEItem

		Public dTaxRate As Double = 0.0
		Public sSpecialLevel As String = ""
		''' <summary>
		''' Number N of the CustomListNID column that holds a category id; 0 skips it.
		''' </summary>
		Public iCategoryIDList As Integer = 0
		''' <summary>
		''' Number N of the CustomFieldN column that holds a comma-separated list of department ids;
		''' 0 skips it.
		''' </summary>
		Public iCategoryIDField As Integer = 0
		Public iWeightField As Integer = 0
		Public iDimensionField As Integer = 0
		Public sMYOFile As String
		Public Sub New()
			Me.nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection

			Me.nvcRecordsetMapString.Add("sku", "ItemNumber")
			Me.nvcRecordsetMapString.Add("internalIDField", "ItemID")
			Me.nvcRecordsetMapString.Add("quantityToReorderField", "DefaultReorderQuantity")
			Me.nvcRecordsetMapString.Add("lastPurchasePriceField", "TaxExclusiveLastPurchasePrice")
			Me.nvcRecordsetMapString.Add("exclusiveStandardCostField", "TaxExclusiveStandardCost")
			Me.nvcRecordsetMapString.Add("inclusiveStandardCostField", "TaxInclusiveStandardCost")
			Me.nvcRecordsetMapString.Add("salesDescriptionField", "ItemDescription")
			Me.nvcRecordsetMapString.Add("displayNameField", "ItemName")
			Me.nvcRecordsetMapString.Add("quantityCommittedField", "SellOnOrder")
			Me.nvcRecordsetMapString.Add("quantityOnOrderField", "PurchaseOnOrder")
			Me.nvcRecordsetMapString.Add("valueOnHandField", "ValueOnHand")
			Me.nvcRecordsetMapString.Add("webDescriptionField", "ItemDescription")
			Me.nvcRecordsetMapString.Add("version", "ChangeControl")
			Me.nvcRecordsetMapString.Add("quantityOnHandField", "QuantityOnHand")
			Me.nvcRecordsetMapString.Add("quantityAvailableField", "QuantityAvailable")
			Me.nvcRecordsetMapString.Add("buy_tax_code_id", "BuyTaxCodeID")
			Me.nvcRecordsetMapString.Add("sell_tax_code_id", "SellTaxCodeID")
		End Sub

		Public Overrides Function LoadRecordset(rstRecordset As Recordset) As Boolean
			Try
				Dim bLoadResult As Boolean = MyBase.LoadRecordset(rstRecordset)

				' Compared exactly with "Y", with no trim or upper-casing, so "y" leaves the item
				' active.
				If rstRecordset.Fields("IsInactive").Value = "Y" Then
					Me.isActiveField = False
				Else
					Me.isActiveField = True
				End If

				' With iCategoryIDList = 2, CustomList2ID is read, and a value above 0 adds a
				' department with that internal id to webCategoryIDs.
				If iCategoryIDList > 0 Then
					If rstRecordset.Fields("CustomList" & iCategoryIDList & "ID").Value > 0 Then
						Dim department As New GEDepartment
						department.internalIdField = rstRecordset.Fields("CustomList" & iCategoryIDList & "ID").Value
						clCommon.AddToArray(Me.webCategoryIDs, department)
					End If
				End If
				If iCategoryIDField > 0 Then
					If rstRecordset.Fields("CustomField" & iCategoryIDField).Value.ToString.Trim.Length > 0 Then
						' Each comma part goes through Val, so "12, 7,x" gives 12, 7 and 0; the 0
						' is skipped, adding departments with external ids 12 and 7.
						Dim sDeptList() As String = rstRecordset.Fields("CustomField" & iCategoryIDField).Value.ToString.Trim.Split(",")

						For Each sDepartment As String In sDeptList
							Dim department As New GEDepartment
							department.externalIdField = Val(sDepartment)
							If department.externalIdField > 0 Then _
							clCommon.AddToArray(Me.webCategoryIDs, department)
						Next
					End If
				End If

				If iWeightField > 0 Then
					If rstRecordset.Fields("CustomField" & iWeightField).Value.ToString.Trim.Length > 0 Then
						' Val reads only the leading number, so "2.5kg" sets weight to 2.5.
						weightField = Val(rstRecordset.Fields("CustomField" & iWeightField).Value.ToString.Trim)
					End If
				End If

				' Expects space-separated Key:Value tokens such as "L:30 D:20 H:10 W:2", which set
				' length 30, width 20, height 10 and weight 2. D fills widthField, and a W token
				' overrides the weight read above because it runs later.
				If iDimensionField > 0 Then
					Try
						If rstRecordset.Fields("CustomField" & iDimensionField).Value.ToString.Trim.Length > 0 Then
							Dim sDimList() As String = rstRecordset.Fields("CustomField" & iDimensionField).Value.ToString.Trim.Split(" ")

							For Each sDimension As String In sDimList
								' Unknown keys match no case and are ignored. "L" with no colon
								' throws on sValue(1), and the inner Catch keeps values already
								' set while skipping the remaining tokens.
								Dim sValue() As String = sDimension.Split(":")
								Select Case sValue(0)
									Case "L"
										lengthField = sValue(1)

									Case "D"
										widthField = sValue(1)

									Case "H"
										heightField = sValue(1)

									Case "W"
										weightField = sValue(1)
								End Select
							Next

						End If
					Catch ex As Exception

					End Try
				End If

				Try
					' The image path is clCommon.ExtractPath(sMYOFile) followed by "Graphics\" and
					' the trimmed picture name. Errors are swallowed, so the item still loads
					' without an image.
					If rstRecordset.Fields("Picture").Value.ToString.Trim.Length > 0 Then
						mainImage = New GEItemImage
						mainImage.path = clCommon.ExtractPath(sMYOFile) & "Graphics\" & rstRecordset.Fields("Picture").Value.ToString.Trim
					End If
				Catch ex As Exception

				End Try

				' Anything other than "N", including an empty value, counts as True for these
				' three flags.
				If Not rstRecordset.Fields("ItemIsSold").Value.ToString.ToUpper.Trim = "N" Then Me._is_sold = True Else Me._is_sold = False
				If Not rstRecordset.Fields("ItemIsBought").Value.ToString.ToUpper.Trim = "N" Then Me.is_bought = True Else Me.is_bought = False
				If Not rstRecordset.Fields("ItemIsInventoried").Value.ToString.ToUpper.Trim = "N" Then Me.is_inventoried = True Else Me.is_inventoried = False

				' And evaluates every IsNothing check; all three quantities must be present before
				' the value is derived.
				If Not IsNothing(Me.quantityOnHandField) And Not IsNothing(Me.valueOnHandField) And Not IsNothing(Me.quantityAvailableField) Then
					' Requiring stock above zero avoids dividing by zero; otherwise
					' valueAvailableField is left unchanged.
					If Me.quantityOnHandField > 0 Then
						' The unit value is scaled by the quantity available: value 100, on hand
						' 20 and available 15 give 100 / 20 * 15 = 75.
						Me.valueAvailableField = CType(Me.valueOnHandField, Double) / CType(Me.quantityOnHandField, Double) * CType(Me.quantityAvailableField, Double)
					End If
				End If

				' Returns the base load's result once all extra fields are set.
				Return bLoadResult

			Catch ex As Exception
				Return False
			End Try
		End Function

	End Class
End Namespace
