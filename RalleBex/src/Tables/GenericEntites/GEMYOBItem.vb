' Loads an item from one MYOB item recordset row. The constructor maps generic item fields to MYOB
' column names. LoadRecordset runs the base load first, then adds the base price, web categories,
' weight, dimensions, image path and the sold, bought and inventoried flags. The public settings
' fields steer these steps and must be set before LoadRecordset runs.
Imports System.Collections.Specialized

Namespace Tables.GenericEntites
Public Class GEMYOBItem
    Inherits GEItem

    ''' <summary>
    ''' Percent rate, where 10 means 10%; at the default 0 the inclusive and exclusive prices come
    ''' out equal.
    ''' </summary>
    Public dTaxRate As Double = 0
    Public sSpecialLevel As String = ""
    ''' <summary>
    ''' Column numbers, not IDs: a value of n reads CustomListnID or CustomFieldn, and 0 or less
    ''' turns that step off.
    ''' </summary>
    Public iCategoryIDList As Integer = 0
    Public iCategoryIDField As Integer = 0
    Public iWeightField As Integer = 0
    Public iDimensionField As Integer = 0
    Public sMYOFile As String

    Public Sub New()
        nvcRecordsetMapString = New NameValueCollection
        nvcRecordsetMapString.Add("sku", "ItemNumber")
        nvcRecordsetMapString.Add("internalIDField", "ItemID")
        nvcRecordsetMapString.Add("quantityToReorderField", "DefaultReorderQuantity")
        nvcRecordsetMapString.Add("lastPurchasePriceField", "TaxExclusiveLastPurchasePrice")
        nvcRecordsetMapString.Add("salesDescriptionField", "ItemDescription")
        nvcRecordsetMapString.Add("displayNameField", "ItemName")
        nvcRecordsetMapString.Add("quantityCommittedField", "SellOnOrder")
        nvcRecordsetMapString.Add("quantityOnOrderField", "PurchaseOnOrder")
        nvcRecordsetMapString.Add("webDescriptionField", "ItemDescription")
        nvcRecordsetMapString.Add("version", "ChangeControl")
        nvcRecordsetMapString.Add("quantityOnHandField", "QuantityOnHand")
    End Sub

    Public Overrides Function LoadRecordset(rstRecordset As ADODB.Recordset) As Boolean
        Try
            Dim bolReturn As Boolean = MyBase.LoadRecordset(rstRecordset)
            Dim itmNewPrice As New GEItemPrice
            itmNewPrice.isBasePrice = True
            ' With dTaxRate 10, an inclusive base price of 110 gives exPrice 110 / 1.1 = 100, and
            ' an exclusive one of 100 gives incPrice 110. A rate of -100 would divide by zero, so
            ' exPrice stays unset.
            If rstRecordset.Fields("SellPriceInclusive").Value = "Y" Then
                itmNewPrice.incPrice = Val(rstRecordset.Fields("BaseSellingPrice").Value)
                If (dTaxRate <> -100) Then
                    itmNewPrice.exPrice = Val(itmNewPrice.incPrice) / (1 + (dTaxRate / 100))
                End If
            Else
                itmNewPrice.exPrice = Val(rstRecordset.Fields("BaseSellingPrice").Value)
                itmNewPrice.incPrice = Val(itmNewPrice.exPrice) * (1 + (dTaxRate / 100))
            End If
            If IsNothing(pricing) Then pricing = New List(Of GEItemPrice)
            pricing.Add(itmNewPrice)

            If iCategoryIDList > 0 AndAlso rstRecordset.Fields("CustomList" & iCategoryIDList & "ID").Value > 0 Then
                Dim oCategory As New GEDepartment
                oCategory.internalIdField = rstRecordset.Fields("CustomList" & iCategoryIDList & "ID").Value
                clCommon.AddToArray(webCategoryIDs, oCategory)
            End If

            If iCategoryIDField > 0 AndAlso rstRecordset.Fields("CustomField" & iCategoryIDField).Value.ToString.Trim.Length > 0 Then
                ' The field may hold several comma-separated IDs; Val ignores blanks and yields 0
                ' for text, so "12, x,7" adds categories 12 and 7 only.
                For Each sCatID As String In rstRecordset.Fields("CustomField" & iCategoryIDField).Value.ToString.Trim.Split(",")
                    Dim oCategory As New GEDepartment
                    oCategory.externalIdField = Val(sCatID)
                    If oCategory.externalIdField > 0 Then
                        clCommon.AddToArray(webCategoryIDs, oCategory)
                    End If
                Next
            End If

            If iWeightField > 0 AndAlso rstRecordset.Fields("CustomField" & iWeightField).Value.ToString.Trim.Length > 0 Then
                weightField = Val(rstRecordset.Fields("CustomField" & iWeightField).Value.ToString.Trim())
            End If

            Try
                If iDimensionField > 0 AndAlso rstRecordset.Fields("CustomField" & iDimensionField).Value.ToString.Trim.Length > 0 Then
                    ' Expects space-separated tag:value pairs such as "L:30 D:20 H:10 W:2".
                    ' Unknown tags are skipped and W overrides the weight set just above. A pair
                    ' without a colon throws, which the empty Catch ends while keeping the
                    ' dimensions already set.
                    For Each sDimension As String In rstRecordset.Fields("CustomField" & iDimensionField).Value.ToString.Trim().Split(" ")
                        Dim dimension As String() = sDimension.Split(":")
                        Select Case dimension(0)
                            Case "L"
                                lengthField = dimension(1)
                            Case "D"
                                widthField = dimension(1)
                            Case "H"
                                heightField = dimension(1)
                            Case "W"
                                weightField = dimension(1)
                        End Select
                    Next
                End If
            Catch ex As Exception

            End Try

            Try
                If rstRecordset.Fields("Picture").Value.ToString.Trim.Length > 0 Then
                    ' The path joins clCommon.ExtractPath(sMYOFile), Graphics\ and the trimmed
                    ' picture name; any error here is swallowed and mainImage is left as it was.
                    mainImage = New GEItemImage With {.path = clCommon.ExtractPath(sMYOFile) & "Graphics\" & rstRecordset.Fields("Picture").Value.ToString.Trim()}
                End If
            Catch ex As Exception

            End Try

            ' Only an explicit N, in any case and with blanks trimmed, gives False; an empty or
            ' other value counts as True.
            If rstRecordset.Fields("ItemIsSold").Value.ToString.ToUpper.Trim <> "N" Then _is_sold = True Else _is_sold = False
            If rstRecordset.Fields("ItemIsBought").Value.ToString.ToUpper.Trim <> "N" Then is_bought = True Else is_bought = False
            If rstRecordset.Fields("ItemIsInventoried").Value.ToString.ToUpper.Trim <> "N" Then is_inventoried = True Else is_inventoried = False

            Return bolReturn
        Catch
            Return False
        End Try
    End Function

End Class
End Namespace
