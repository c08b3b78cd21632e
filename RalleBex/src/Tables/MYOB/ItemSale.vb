' Stores a sale and its attached lines through the inherited table store, optionally writing a
' payment total onto a line first. When storing fails with stock or sellability errors, it queries
' MYOB.Items to log which items caused the failure. Findings go into the shared _LogErrors log
' rather than being thrown, so Store's Boolean result is the only success signal. The log is both
' read and appended to during one Store call.
Imports RalleBex.Common.DatabaseFunctions
Imports RalleBex.Tables

Namespace Tables.MYOB
Public Class ItemSale
    Inherits ML_MYOB_Table

    ' This ability is to check if ItemNumbers exist in the first place, and that there are enough of them in order to place items in commited fields (hopefully preventing a repeat of adding stuff to orders when there is no stock!)
    ' 29/03/2021

    Protected _AddPayment As Boolean = False
    ''' <summary>
    ''' When True, Store sums the freight and the lines' tax-inclusive totals and writes the result
    ''' to AmountPaid on a line before storing.
    ''' </summary>
    Public Property AddPayment() As Boolean
        Get
            Return _AddPayment
        End Get
        Set(ByVal value As Boolean)
            _AddPayment = value
        End Set
    End Property

    Public Sub New(ByVal sInputTable As String, ByVal sRecordID As String, ByVal sOutputTable As String, ByVal SaleLine As Object)
        MyBase.New(sInputTable, sRecordID, sOutputTable, SaleLine)
    End Sub

#Region "Retrieve Records from Database"
    ''' <summary>
    ''' strCriteria is spliced in verbatim, so it must include its own WHERE keyword; an empty
    ''' Ordering falls back to ordering by the index field.
    ''' </summary>
    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD) & " "
        Return GetMYOBRecordset("SELECT * FROM MYOB.Sales " & strCriteria & " " & Ordering & ";", 0)
    End Function
#End Region

  Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean

    Dim strInvoiceNo As String = ""
    Try
    Dim blnIsInvoice As Boolean = True ' includes ONLY 'I' records (not 'P') for the error message
    Dim blnMoveForward As Boolean = True ' al the MYOB Child Table records are loaded, then the parent is stored IF NO E3rrors were encountered (prevents it from being loaded at all)
    Try
      If TypeOf AttachedLines(0) Is RalleBex.Tables.MYOB_19.ItemSaleLine Then
      End If
    Catch ex As Exception
    End Try

      For Each objLine In AttachedLines
        If strInvoiceNo <> "" Then Exit For
        Try
          If TypeOf objLine Is RalleBex.Tables.MYOB_19.ItemSaleLine Then
            strInvoiceNo = CType(objLine, RalleBex.Tables.MYOB_19.ItemSaleLine).InvoiceNumber
            If CType(objLine, RalleBex.Tables.MYOB_19.ItemSaleLine).SaleStatus <> "I" Then blnIsInvoice = False
          End If
        Catch ex As Exception
        End Try

      Next

    Try
      If _AddPayment Then
        ' AmountPaid
        Dim dblTotal As Double = 0
        ' Freight is added only while the running total is zero, normally from the first line:
        ' freight 10 with line totals 50 and 30 gives 90. A line of any other type makes this
        ' typed loop throw, which is logged and fails the store.
        For Each ci As RalleBex.Tables.MYOB_19.ItemSaleLine In AttachedLines
          If dblTotal = 0 Then dblTotal = Val(ci.FreightIncTaxAmount) ' get Freight TOtal.
          dblTotal = dblTotal + Val(ci.IncTaxTotal)
        Next
        CType(AttachedLines.Item(1), RalleBex.Tables.MYOB_19.ItemSaleLine).AmountPaid = dblTotal

      End If

    Catch ex As Exception
      _LogErrors.AddGenericError(ex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error attaching payment to order ", strInvoiceNo)
      blnMoveForward = False
    End Try
    ' The base store runs even if attaching the payment failed; either failure makes Store return
    ' False.
    If Not MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent) Then blnMoveForward = False

    ' Insufficient quantity
    If blnMoveForward = False Then

      Dim bolInsufficientQuantity = False
      ' Any logged entry containing 'Insufficient quantity' (case-sensitive) or 'NOT SOLD' in any
      ' case triggers the item lookup.
      For Each oErr As ErrorLogEntry In _LogErrors.LogEntries
        If InStr(oErr.Message, "Insufficient quantity") > 0 Or InStr(oErr.Message.ToUpper, "NOT SOLD") > 0 Then bolInsufficientQuantity = True
      Next
      If bolInsufficientQuantity Then
        Dim objAttachedLinesSubset As New Collection
        ' Under 20 lines are checked in one call; otherwise a batch is flushed once it exceeds 20,
        ' so 45 lines run as batches of 21, 21 and 3.
        If AttachedLines.Count < 20 Then
          GetMYOBItemInventoryCounts(AttachedLines, strInvoiceNo, blnIsInvoice)
        Else
          For Each oAL As ItemSaleLine In AttachedLines
            objAttachedLinesSubset.Add(oAL)
            If objAttachedLinesSubset.Count > 20 Then
              GetMYOBItemInventoryCounts(objAttachedLinesSubset, strInvoiceNo, blnIsInvoice)
              objAttachedLinesSubset = New Collection
            End If
          Next
          If objAttachedLinesSubset.Count > 0 Then
            GetMYOBItemInventoryCounts(objAttachedLinesSubset, strInvoiceNo, blnIsInvoice)
          End If
        End If

      End If
    End If

    Return blnMoveForward

  Catch ex As Exception
    _LogErrors.AddGenericError(ex, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", strInvoiceNo)
  End Try

  Return False
  End Function

  ''' <summary>
  ''' Runs two queries per batch. The first finds items whose on-hand quantity is below a single
  ''' line's quantity or whose sold flag is not Y; the second finds item numbers absent from
  ''' MYOB.Items. Each hit is logged against the invoice, and the return value is always True.
  ''' </summary>
  Protected Function GetMYOBItemInventoryCounts(ByVal AttachedLinesSubset As Collection, ByVal strInvoiceID As String, ByVal bIsInvoice As Boolean) As Boolean
    Dim SQL As String = ""
    Dim SQL_Find As String = "SELECT ItemNumber, QuantityOnHand, ItemIsSold FROM MYOB.Items WHERE ItemNumber = '' "
    For Each oALSub As ItemSaleLine In AttachedLinesSubset
      ' Apostrophes are doubled so the item number embeds as a SQL literal; Val plus invariant
      ' formatting keeps a dot as the decimal separator.
      Dim sItemNumber As String = Replace(oALSub.ItemNumber, "'", "''")
      Dim sQuantity As String = Val(oALSub.Quantity).ToString(Globalization.CultureInfo.InvariantCulture)
      SQL_Find = SQL_Find & " OR (ItemNumber = '" & sItemNumber & "' AND QuantityOnHand < " & sQuantity & " ) "
      SQL_Find = SQL_Find & " OR (ItemNumber = '" & sItemNumber & "' AND ItemIsSold <> 'Y' ) "
      ' Overwritten for each line, so the logged messages carry the last line's invoice number.
      strInvoiceID = oALSub.InvoiceNumber
      If SQL = "" Then
        SQL = "SELECT ItemsToCheck.* FROM (SELECT '" & sItemNumber & "' AS ItemNumber "
      Else
        SQL = SQL & "UNION SELECT '" & sItemNumber & "' AS ItemNumber "
      End If
    Next
    Dim rs As ADODB.Recordset = GetRecordset(SQL_Find, "")
    Do While Not rs.EOF
      ' A flag of N is logged as not sold; every other returned row is logged as insufficient
      ' quantity, and only as a Notice when the sale is not an invoice.
      If CStr(rs.Fields("ItemIsSold").Value.ToString.ToUpper) = "N" Then
        _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Item: " & CStr(rs.Fields("ItemNumber").Value.ToString) & " - Is Not Sold!", strInvoiceID)

      Else
        If bIsInvoice Then
          _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Item: " & CStr(rs.Fields("ItemNumber").Value.ToString) & " has insufficient quantity on hand (On Hand: " & CStr(rs.Fields("QuantityOnHand").Value.ToString) & ")", strInvoiceID)
        Else
          _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Notice, "Item: " & CStr(rs.Fields("ItemNumber").Value.ToString) & " has insufficient quantity on hand (On Hand: " & CStr(rs.Fields("QuantityOnHand").Value.ToString) & ")", strInvoiceID)
        End If
      End If
      rs.MoveNext()
    Loop

    ' Closes the UNION of literal item numbers into a derived table, with UNION dropping any
    ' duplicates; the left join then keeps only the numbers that have no matching item.
    SQL = SQL & ") AS ItemsToCheck LEFT JOIN MYOB.Items AS Items ON ItemsToCheck.ItemNumber = Items.ItemNumber WHERE Items.ItemNumber IS NULL "
    rs = GetRecordset(SQL, "")
    Do While Not rs.EOF
      _LogErrors.AddGenericError(Nothing, Me.GetType().Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Item: " & CStr(rs.Fields("ItemNumber").Value.ToString) & " - Is Not In MYOB! [Order:" & strInvoiceID & "]", "")
      rs.MoveNext()
    Loop

    Return True
  End Function

End Class
End Namespace
