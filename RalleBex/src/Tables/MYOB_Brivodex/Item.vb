' Reads inventory items from an AccountRight company file through the SDK's ItemService and
' reshapes them for the rest of the program. GetDataObject runs one GetRange query. GetRecords
' turns that result into a disconnected ADODB Recordset by reflecting over the item properties,
' first to build columns and then to copy values. GetDataRecords turns the same result into a
' DataTable. getBaseItems, getGEItems and getInventoriedItems instead page through the service 500
' items at a time, returning SDK items, GEItem objects built by convertToGEItem, or item numbers.
' Each service call takes its configuration, OAuth key service, company file and credentials from
' _ConnectedDatabase, so that must be assigned before any of these methods run.
Imports System.Reflection
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Services.Inventory
Imports ADODB
Imports RalleBex.Common.DatabaseFunctions
Imports RalleBex.Tables.MYOB
Imports RalleBex.Tables.GenericEntites

Namespace Tables.MYOB_Brivodex
''' <summary>
''' Overrides the read methods of the base MYOB Item table; the table names and index field given to
''' the constructor go to the base class.
''' </summary>
Public Class Item
    Inherits RalleBex.Tables.MYOB.Item

    Private _convertObjectsToDataTable As DataTable

    ''' <summary>
    ''' The defaults name the source table, its key column and the import table, and they are handed
    ''' unchanged to the base constructor.
    ''' </summary>
    Sub New(Optional InputTable As String = "MYOB.Item", Optional IndexField As String = "ItemID", Optional OutputTable As String = "MYOB.Import_Items")
        MyBase.New(InputTable, IndexField, OutputTable)
    End Sub

    Private Property ConvertObjectsToDataTable(oItems As Object) As DataTable
        Get
            Return _convertObjectsToDataTable
        End Get
        Set(value As DataTable)
            _convertObjectsToDataTable = value
        End Set
    End Property

    Public Overrides Function Load(strIndex As String, Optional ExtraParams As String() = Nothing) As Boolean

    End Function

    ''' <summary>
    ''' Builds a disconnected Recordset with one row per item from a single GetDataObject call:
    ''' first the column layout from the first item's properties, then each item's values.
    ''' sCustomListNumber picks which of CustomList1 to CustomList3 has its value translated to an
    ''' ID through CustomList.getValueID. Returns Nothing when the service returns Nothing or when
    ''' anything outside the per-property handlers throws.
    ''' </summary>
    Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional sCustomListNumber As String = "", Optional MakeSafe As Boolean = True) As Recordset


        Try
            ' Val gives 0 for an empty or non-numeric string, so by default no custom list is
            ' translated; "2" selects CustomList2.
            Dim iCListNumber As Integer = Val(sCustomListNumber)
            Dim oCList As New CustomList
            oCList._ConnectedDatabase = _ConnectedDatabase
            oCList.Profile = _ConnectedDatabase.PROFILE
            oCList.AppName = "Valralia"

            ' A separate Item that shares this connection runs the query, so strCriteria must
            ' carry its own leading ? as GetDataObject expects.
            Dim gtItemsObjects As New Item
            gtItemsObjects._ConnectedDatabase = _ConnectedDatabase

            Dim oItems As Object = Nothing

            oItems = gtItemsObjects.GetDataObject(strCriteria)

            If Not IsNothing(oItems) = True Then

                Dim rsNew As New ADODB.Recordset

                ' Columns come from the runtime type of the first item, so an empty result makes
                ' items(0) throw and the outer Catch returns Nothing. Most properties give one
                ' column, SellingDetails gives five and BuyingDetails three, and several are
                ' renamed, e.g. UID becomes ItemID and RowVersion becomes ChangeControl.
                Dim fields As PropertyInfo() = oItems.items(0).GetType().GetProperties()
                For Each fld In fields

                    ' A failed Append, such as a duplicate column name, is logged as a warning and
                    ' that property is skipped, so the rest of the layout still builds.
                    Try
                        Select Case fld.Name
                            Case "UID"
                                rsNew.Fields.Append("ItemID", DataTypeEnum.adVarChar, 36)
                            Case "Number"
                                rsNew.Fields.Append("ItemNumber", DataTypeEnum.adVarChar, 50)
                            Case "Name"
                                rsNew.Fields.Append("ItemName", DataTypeEnum.adVarChar, 50)
                            Case "Description"
                                rsNew.Fields.Append("Item" & fld.Name, DataTypeEnum.adVarChar, 255)
                            Case "IsSold", "IsBought", "IsInventoried"
                                rsNew.Fields.Append("Item" & fld.Name, DataTypeEnum.adVarChar, 50)
                            Case "IncomeAccount", "CostofSalesAccount", "ExpenseAccount"
                                rsNew.Fields.Append(fld.Name & "ID", DataTypeEnum.adVarChar, 50)
                            Case "QuantityCommitted"
                                rsNew.Fields.Append("SellOnOrder", DataTypeEnum.adInteger, 11)
                            Case "QuantityOnOrder"
                                rsNew.Fields.Append("PurchaseOnOrder", DataTypeEnum.adInteger, 11)
                            Case "SellingDetails"
                                rsNew.Fields.Append("SellUnitMeasure", DataTypeEnum.adVarChar, 10)
                                rsNew.Fields.Append("SellUnitQuantity", DataTypeEnum.adVarChar, 10)
                                rsNew.Fields.Append("SellTaxCodeID", DataTypeEnum.adVarChar, 10)
                                rsNew.Fields.Append("PriceIsInclusive", DataTypeEnum.adVarChar, 1)
                                rsNew.Fields.Append("SellPriceInclusive", DataTypeEnum.adVarChar, 1)
                            Case "BuyingDetails"
                                rsNew.Fields.Append("BuyUnitMeasure", DataTypeEnum.adVarChar, 10)
                                rsNew.Fields.Append("BuyUnitQuantity", DataTypeEnum.adVarChar, 10)
                                rsNew.Fields.Append("BuyTaxCodeID", DataTypeEnum.adVarChar, 10)
                            Case "CustomList1", "CustomList2", "CustomList3"
                                rsNew.Fields.Append(fld.Name & "ID", DataTypeEnum.adVarChar, 50)
                            Case "RowVersion"
                                rsNew.Fields.Append("ChangeControl", DataTypeEnum.adVarChar, 50)
                            Case "Picture"
                                rsNew.Fields.Append("Picture", DataTypeEnum.adVarChar, 150)
                            Case Else
                                ' Any property not listed above, including CustomField1 to
                                ' CustomField3 and URI, becomes a 50-character text column under
                                ' its own name.
                                rsNew.Fields.Append(fld.Name, DataTypeEnum.adVarChar, 50)
                        End Select
                    Catch ex As Exception
                        LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Mapping " & fld.Name & "failed", "")
                    End Try
                Next

                ' Appended after the reflected columns, so this column exists whatever properties
                ' the item type exposes.
                rsNew.Fields.Append("DefaultReorderQuantity", DataTypeEnum.adInteger, 11)

                ' Opening with no connection creates an in-memory recordset; no more columns can
                ' be appended after this point.
                rsNew.Open()

                For Each oRecord In oItems.items
                    rsNew.AddNew()

                    ' The property list is read from the first item again for each record, so
                    ' every row is filled against the same layout that built the columns.
                    Dim flds As PropertyInfo() = oItems.items(0).GetType().GetProperties()
                    For Each fld In flds

                        Try
                            ' Each property is read late-bound by name, and a Nothing value skips
                            ' the property, leaving its column unset in the new row. An error in
                            ' any branch is caught per property and logged, and the loop moves on
                            ' to the next property.
                            If Not IsNothing(CallByName(oRecord, fld.Name, CallType.Get)) Then
                                Select Case fld.Name
                                    Case "UID"
                                        rsNew!ItemID = CallByName(oRecord, fld.Name, CallType.Get).ToString
                                    Case "Number", "Name", "Description"
                                        rsNew.Fields("Item" & fld.Name).Value = CallByName(oRecord, fld.Name, CallType.Get).ToString
                                    Case "IsSold", "IsBought", "IsInventoried"
                                        ' ToString gives "True" or "False", which is converted
                                        ' back to Boolean for BooleanToYN, so the column holds Y
                                        ' or N.
                                        rsNew.Fields("Item" & fld.Name).Value = BooleanToYN(CallByName(oRecord, fld.Name, CallType.Get).ToString)
                                    Case "CostofSalesAccount"
                                        rsNew.Fields("Item" & fld.Name).Value = CallByName(oRecord, fld.Name, CallType.Get).UID.value
                                    Case "IncomeAccount", "ExpenseAccount"
                                        ' These two account links are stored by their DisplayId.
                                        rsNew.Fields(fld.Name & "ID").Value = CallByName(oRecord, fld.Name, CallType.Get).DisplayId
                                    Case "QuantityCommitted"
                                        ' Val parses the string form of the quantity for the
                                        ' integer column.
                                        rsNew!SellOnOrder = Val(CallByName(oRecord, fld.Name, CallType.Get))
                                    Case "QuantityOnOrder"
                                        rsNew!PurchaseOnOrder = Val(CallByName(oRecord, fld.Name, CallType.Get))

                                    ' The nested Try means a missing sub-object, such as a Nothing
                                    ' TaxCode, stops only the remaining selling columns of this
                                    ' row, and a warning is logged.
                                    Case "SellingDetails"
                                        Try
                                            rsNew!SellUnitMeasure = CallByName(oRecord, fld.Name, CallType.Get).SellingUnitOfMeasure.ToString
                                            rsNew!SellUnitQuantity = CallByName(oRecord, fld.Name, CallType.Get).ItemsPerSellingUnit.ToString
                                            rsNew!SellTaxCodeID = CallByName(oRecord, fld.Name, CallType.Get).TaxCode.Code.ToString
                                            ' PriceIsInclusive and SellPriceInclusive both come
                                            ' from IsTaxInclusive, each as a single Y or N.
                                            rsNew!PriceIsInclusive = BooleanToYN(CallByName(oRecord, fld.Name, CallType.Get).IsTaxInclusive.ToString)
                                            rsNew!SellPriceInclusive = BooleanToYN(CallByName(oRecord, fld.Name, CallType.Get).IsTaxInclusive.ToString)
                                        Catch ex As Exception
                                            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Mapping " & fld.Name & " failed", "")
                                        End Try
                                    ' Failures here are swallowed without logging, which leaves
                                    ' the later buying columns of this row unset.
                                    Case "BuyingDetails"
                                        Try
                                            rsNew!BuyUnitMeasure = CallByName(oRecord, fld.Name, CallType.Get).BuyingUnitOfMeasure.ToString
                                            rsNew!BuyUnitQuantity = CallByName(oRecord, fld.Name, CallType.Get).ItemsPerBuyingUnit.ToString
                                            rsNew!BuyTaxCodeID = CallByName(oRecord, fld.Name, CallType.Get).TaxCode.Code.ToString
                                        Catch ex As Exception

                                        End Try
                                    Case "RowVersion"
                                        ' Keeps only the last five characters of the row version,
                                        ' so a value of 1234567890 is stored as 67890.
                                        rsNew.Fields("ChangeControl").Value = Right(CallByName(oRecord, fld.Name, CallType.Get).ToString, 5)
                                    Case "CustomList1", "CustomList2", "CustomList3"
                                        ' Right returns the final digit as a string, which is
                                        ' compared with the integer list number. With
                                        ' sCustomListNumber "3", only CustomList3 is translated to
                                        ' an ID through getValueID, while the other lists store
                                        ' their raw value.
                                        If Right(fld.Name, 1) = iCListNumber Then
                                            If IsNothing(CallByName(oRecord, fld.Name, CallType.Get)) Then
                                                rsNew.Fields(fld.Name & "ID").Value = "0"
                                            Else
                                                rsNew.Fields(fld.Name & "ID").Value = oCList.getValueID(CallByName(oRecord, fld.Name, CallType.Get).value.ToString)
                                            End If
                                        Else
                                            If IsNothing(CallByName(oRecord, fld.Name, CallType.Get)) Then
                                                rsNew.Fields(fld.Name & "ID").Value = "0"
                                            Else
                                                rsNew.Fields(fld.Name & "ID").Value = CallByName(oRecord, fld.Name, CallType.Get).value.ToString
                                            End If
                                        End If
                                    ' Custom fields store their inner value, or an empty string
                                    ' when the field is absent.
                                    Case "CustomField1", "CustomField2", "CustomField3"
                                        If IsNothing(CallByName(oRecord, fld.Name, CallType.Get)) Then
                                            rsNew.Fields(fld.Name).Value = ""
                                        Else
                                            rsNew.Fields(fld.Name).Value = CallByName(oRecord, fld.Name, CallType.Get).value.ToString
                                        End If
                                    Case "URI"
                                        rsNew.Fields(fld.Name).Value = CallByName(oRecord, fld.Name, CallType.Get).ToString
                                    Case "AssetAccount", "CostOfSalesAccount"
                                        rsNew.Fields(fld.Name).Value = CallByName(oRecord, fld.Name, CallType.Get).DisplayID

                                    Case Else
                                        Try
                                            ' Remaining properties are assigned as they are; a
                                            ' type mismatch or a missing column is logged as a
                                            ' warning.
                                            rsNew.Fields(fld.Name).Value = CallByName(oRecord, fld.Name, CallType.Get)
                                        Catch ex As Exception
                                            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Warning, "Mapping " & fld.Name & " failed", "")
                                        End Try
                                End Select
                            End If
                        Catch ex As Exception
                            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                        End Try
                    Next

                    ' Update commits the row before the next AddNew starts another.
                    rsNew.Update()
                Next

                ' Rewinds so that callers start reading at the first item.
                rsNew.MoveFirst()
                Return rsNew
            Else
                Return Nothing
            End If

        Catch ex As Exception
            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            GetRecords = Nothing
        End Try

    End Function


    ''' <summary>
    ''' Returns an ArrayList of SDK Item objects across all pages. The criteria are OData options
    ''' without the leading ?, and the query defaults to ordering by Number. Any failure is logged
    ''' and returns Nothing.
    ''' </summary>
    Public Function getBaseItems(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True)
        Try
            Dim oService As New Global.MYOB.AccountRight.SDK.Services.Inventory.ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            Dim iSkip As Integer = 0

            Dim arlitems As New ArrayList

            If Len(Trim(strCriteria)) > 0 Then
                strCriteria = Trim(strCriteria)
            Else
                strCriteria = "$orderby=Number"
            End If

            Do
                ' Each request adds paging: with criteria "$orderby=Number" and iSkip 500, the
                ' query is ?$orderby=Number&$skip=500&$top=500.
                Dim strFilter As String = "?" & Trim(strCriteria) & "&$skip=" & iSkip & "&$top=500"

                Dim collection = oService.GetRange(_ConnectedDatabase._company_file, strFilter, _ConnectedDatabase._credentials)

                For Each invoice In collection.Items
                    arlitems.Add(invoice)
                    ' DoEvents lets the Windows Forms message loop run, so the UI keeps responding
                    ' during long fetches.
                    System.Windows.Forms.Application.DoEvents()
                Next

                ' Count is compared with the offset just used. With a Count of 1200, the requests
                ' use skip 0, 500, 1000 and 1500, and the last one returns no items and ends the
                ' loop.
                If iSkip < collection.Count Then
                    iSkip = iSkip + 500
                Else
                    Exit Do
                End If

            Loop

            Return arlitems
        Catch ex As Exception
            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            getBaseItems = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the optional Criteria and Ordering entries from sParams, joins them with &amp; and
    ''' pages through every matching item, converting each one to a GEItem. The values are OData
    ''' options without a leading ?, so Criteria "$filter=IsSold eq true" with Ordering
    ''' "$orderby=Name" gives ?$filter=IsSold eq true&amp;$orderby=Name&amp;$skip=0&amp;$top=500.
    ''' </summary>
    Public Overrides Function getGEItems(sParams As Dictionary(Of String, Object), ByRef _LogErrors As clsErrorLogging) As List(Of GEItem)
        Try
            Dim strCriteria As String = ""

            If sParams.ContainsKey("Criteria") = True Then
                strCriteria = sParams.Item("Criteria")
            End If

            If sParams.ContainsKey("Ordering") = True Then
                If strCriteria = "" Then
                    strCriteria = sParams.Item("Ordering")
                Else
                    strCriteria = strCriteria & ("&" & sParams.Item("Ordering"))
                End If
            End If

            Dim oService As New Global.MYOB.AccountRight.SDK.Services.Inventory.ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            Dim iSkip As Integer = 0

            Dim arrGEi As New List(Of GEItem)

            ' When neither key is present, the query falls back to ordering by Number.
            If Len(Trim(strCriteria)) > 0 Then
                strCriteria = Trim(strCriteria)
            Else
                strCriteria = "$orderby=Number"
            End If

            Do
                Dim strFilter As String = "?" & Trim(strCriteria) & "&$skip=" & iSkip & "&$top=500"

                Dim collection = oService.GetRange(_ConnectedDatabase._company_file, strFilter, _ConnectedDatabase._credentials)

                For Each item In collection.Items
                    ' convertToGEItem returns Nothing on failure, and that Nothing is still added
                    ' to the list.
                    arrGEi.Add(convertToGEItem(item))
                    System.Windows.Forms.Application.DoEvents()
                Next

                If iSkip < collection.Count Then
                    iSkip = iSkip + 500
                Else
                    Exit Do
                End If

            Loop

            Return arrGEi
        Catch ex As Exception
            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            getGEItems = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies the SDK item's identity, flags, quantities, names and timestamps onto a new GEItem,
    ''' setting each field only when the source value is not Nothing. Any exception, such as a
    ''' quantity outside the Int32 range, returns Nothing without logging.
    ''' </summary>
    Protected Function convertToGEItem(clItem As Global.MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item) As GEItem
        Try

            Dim oGEItem As New GEItem

            With oGEItem



                If Not IsNothing(clItem.Created) Then
                    .createdDateField = clItem.Created
                End If
                If Not IsNothing(clItem.LastModified) Then
                    .lastModifiedDateField = clItem.LastModified
                End If

                If Not IsNothing(clItem.IsBought) Then
                    .is_bought = clItem.IsBought
                End If

                If Not IsNothing(clItem.IsSold) Then
                    .is_sold = clItem.IsSold
                End If

                If Not IsNothing(clItem.IsInventoried) Then
                    .is_inventoried = clItem.IsInventoried
                End If

                If Not IsNothing(clItem.Number) Then
                    .sku = clItem.Number
                End If

                If Not IsNothing(clItem.UID) Then
                    ' The UID is stored in its string form.
                    .internalIdField = clItem.UID.ToString
                End If

                If Not IsNothing(clItem.RowVersion) Then
                    .version = clItem.RowVersion
                End If

                If Not IsNothing(clItem.QuantityAvailable) Then
                    ' Fractional quantities are rounded to the nearest integer, with halves going
                    ' to the even number, so 2.5 becomes 2 and 3.5 becomes 4; CInt below rounds
                    ' the same way.
                    .quantityAvailableField = Convert.ToInt32(clItem.QuantityAvailable)
                End If

                If Not IsNothing(clItem.QuantityOnHand) Then
                    .quantityOnHandField = CInt(clItem.QuantityOnHand)
                End If

                If Not IsNothing(clItem.QuantityOnOrder) Then
                    .quantityOnOrderField = Convert.ToInt32(clItem.QuantityOnOrder)
                End If
                If Not IsNothing(clItem.QuantityCommitted) Then
                    .quantityCommittedField = Convert.ToInt32(clItem.QuantityCommitted)
                End If

                If Not IsNothing(clItem.Name) Then
                    .displayNameField = clItem.Name
                End If

                If Not IsNothing(clItem.Description) Then
                    .salesDescriptionField = clItem.Description
                End If

            End With

            Return oGEItem
        Catch ex As Exception
            convertToGEItem = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetRecords, passing Ordering as well, but returns a DataTable built
    ''' by the shared DatabaseFunctions converter; any failure returns Nothing without logging.
    ''' </summary>
    Public Overrides Function GetDataRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As DataTable
        Try
            Dim gtItemsObjects As New Item("MYOB.Item", "ItemID", "MYOB.Import_Items")
            gtItemsObjects._ConnectedDatabase = _ConnectedDatabase

            Dim oItems As Object = Nothing

            oItems = gtItemsObjects.GetDataObject(strCriteria, Ordering)

            If Not IsNothing(oItems) = True Then
                ' The module name is spelled out because the unqualified ConvertObjectsToDataTable
                ' would resolve to this class's property of the same name.
                Return RalleBex.Common.DatabaseFunctions.ConvertObjectsToDataTable(oItems)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps True to Y and False to N, the single-letter form written into the flag columns of the
    ''' recordset.
    ''' </summary>
    Public Function BooleanToYN(bValue As Boolean) As String
        Try
            If bValue = True Then
                Return ("Y")
            Else
                Return ("N")
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Passes the criteria to GetRange with any ordering option appended, so they must include
    ''' their own leading "?". Any failure is logged and returns Nothing.
    ''' </summary>
    Public Overrides Function GetDataObject(Optional sCriteria As String = "", Optional sOrdering As String = "") As Object
        Try
            Dim sQuery As String = sCriteria
            ' With empty criteria, the ordering becomes the whole query with its own ?. Otherwise
            ' sCriteria "?$filter=IsSold eq true" with sOrdering "$orderby=Name" gives
            ' ?$filter=IsSold eq true&$orderby=Name.
            If Len(Trim(sOrdering)) > 0 Then
                If Len(Trim(sQuery)) = 0 Then
                    sQuery = "?" & Trim(sOrdering)
                Else
                    sQuery = Trim(sQuery) & "&" & Trim(sOrdering)
                End If
            End If
            ' A new ItemService is created on every call; GetRecords and GetDataRecords read the
            ' collection it returns.
            Return New ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService).GetRange(_ConnectedDatabase._company_file, sQuery, _ConnectedDatabase._credentials)

        Catch ex As Exception
            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns only the Number of every inventoried item, ordered by Number, with the same
    ''' 500-item paging as getBaseItems.
    ''' </summary>
    Public Overrides Function getInventoriedItems() As ArrayList
        Try
            Dim oService As New Global.MYOB.AccountRight.SDK.Services.Inventory.ItemService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            Dim iSkip As Integer = 0

            Dim arlitems As New ArrayList

            Do
                ' The filter is fixed, so no caller criteria apply, and only the skip offset
                ' changes between pages.
                Dim strFilter As String = "?$filter=IsInventoried eq true&$orderby=Number&$skip=" & iSkip & "&$top=500"

                Dim collection = oService.GetRange(_ConnectedDatabase._company_file, strFilter, _ConnectedDatabase._credentials)

                For Each invoice In collection.Items
                    ' Only the Number is kept, so the list holds item numbers and not Item
                    ' objects.
                    arlitems.Add(invoice.Number)
                    System.Windows.Forms.Application.DoEvents()
                Next

                ' The loop ends once the offset reaches Count, as in getBaseItems.
                If iSkip < collection.Count Then
                    iSkip = iSkip + 500
                Else
                    Exit Do
                End If

            Loop

            Return arlitems
        Catch ex As Exception
            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            getInventoriedItems = Nothing
        End Try
    End Function

End Class
End Namespace
