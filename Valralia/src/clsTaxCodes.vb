' Builds and queries in-memory tax code lists used to map a tax rate to a tax code. For a MYOB
' file, LoadTaxCodes fills TaxCodeList either from an ODBC-style recordset or from the
' AccountRight API, and GetTaxRateByValue loads that list on first use. For NetSuite,
' LoadNetsuiteTaxCodes fills nsTAX_CODES once, and getSalesTaxCodeByRate searches it. Rates passed
' in are fractions, such as 0.1 for 10%, while stored MYOB rates are percentages.
Imports RalleBex.com.netsuite.webservices

Module modTAX
    ''' <summary>
    ''' NetSuite tax codes cached for the session. While this is Nothing, getSalesTaxCodeByRate
    ''' triggers a load.
    ''' </summary>
    Public nsTAX_CODES As List(Of SalesTaxItem)
    Public Function LoadTaxCodes(ByRef MYOBDatabase As RalleBex.Tables.clsMYOBClassic) As Boolean
        Try

            Dim objTempTaxCode As New clsTaxRates("HELLO")
            ' Starts as a two-slot array of Nothing entries, and each loaded code is appended
            ' after them, so readers must skip Nothing entries.
            TaxCodeList = New clsTaxRates(1) {}

            If Not IsNothing(MYOBDatabase._Connection) Then
                ' Doubling single quotes keeps a quote in the configured code from ending the SQL
                ' string literal.
                Dim taxstr As String = Replace(VALRALIA_OPTIONS.Accounting.Current.Customers.cust_taxcode, "'", "''")
                ' The UNION tags the configured customer tax code with IsDefault '0' and every
                ' other GST code with '1'. Ordering by IsDefault therefore puts the customer
                ' default first, then the rest by code in descending order.
                Dim Tax_Codes As ADODB.Recordset = MYOBDatabase.GetRecordset("SELECT * FROM  (SELECT TaxCodes.*, '0' AS IsDefault FROM MYOB.TaxCodes AS TaxCodes WHERE TaxCodeTypeID = 'GST' AND TaxCode = '" & taxstr & "'  UNION SELECT TaxCodes.*, '1' AS IsDefault FROM MYOB.TaxCodes AS TaxCodes WHERE TaxCodeTypeID = 'GST' AND TaxCode <> '" & taxstr & "') AS TaxCodes ORDER BY IsDefault, TaxCode DESC;", "")
                Try
                While (Tax_Codes.EOF = False)
                    objTempTaxCode = New clsTaxRates("HELLO")
                    objTempTaxCode.Bind(Tax_Codes)
                    ' The array grows by one per row, so the newest code always sits at the upper
                    ' bound.
                    ReDim Preserve TaxCodeList(TaxCodeList.GetUpperBound(0) + 1)
                    TaxCodeList(TaxCodeList.GetUpperBound(0)) = objTempTaxCode
                    Tax_Codes.MoveNext()
                    ' Pumps window messages so the UI stays responsive while many rows are read.
                    System.Windows.Forms.Application.DoEvents()
                End While
                Finally
                    ' Closes the recordset even when Bind throws. The outer Catch then clears the
                    ' list and returns False.
                    Tax_Codes.Close()
                End Try

            ElseIf Not IsNothing(MYOBDatabase._credentials) Then

                Dim hux_TaxTable As New RalleBex.Tables.CYMELIA_Brivodex.Tax
                hux_TaxTable._ConnectedDatabase = MYOBDatabase
                ' Only code, description and rate are copied in this branch, so TaxCodeID and
                ' TaxCodeTypeID stay unset.
                For Each MYOBTaxCode As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode In CType(hux_TaxTable.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode)).Items
                    objTempTaxCode = New clsTaxRates("HELLO")
                    objTempTaxCode.TaxCode = MYOBTaxCode.Code
                    objTempTaxCode.TaxCodeDescription = MYOBTaxCode.Description
                    objTempTaxCode.TaxPercentageRate = MYOBTaxCode.Rate
                    ReDim Preserve TaxCodeList(TaxCodeList.GetUpperBound(0) + 1)
                    TaxCodeList(TaxCodeList.GetUpperBound(0)) = objTempTaxCode
                    System.Windows.Forms.Application.DoEvents()
                Next

            Else
                ' Leaving the list as Nothing makes GetTaxRateByValue try loading again on its
                ' next call.
                TaxCodeList = Nothing
                Return False
            End If
            Return True
        Catch ex As Exception
            TaxCodeList = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rate is a fraction. A negative rate returns the customer default code, and zero returns the
    ''' export GST code. Any failure returns an empty string.
    ''' </summary>
    Public Function GetTaxRateByValue(ByVal Rate As Double, ByRef MYOBDatabase As RalleBex.Tables.clsMYOBClassic) As String
        Try
            If Rate < 0 Then Return VALRALIA_OPTIONS.Accounting.Current.Customers.cust_taxcode
            If Rate = 0 Then Return VALRALIA_OPTIONS.Transfers.export_gst_code
            If IsNothing(TaxCodeList) = True Then
                If Not LoadTaxCodes(MYOBDatabase) Then
                    Return ""
                End If
            End If
            Dim strReturnTaxCodes As String = ""
            For Each tax In TaxCodeList
                If Not tax Is Nothing Then
                    ' First pass uses an exact match on the percentage and collects every matching
                    ' code, joined by commas, in list order.
                    If tax.TaxPercentageRate = Rate * 100 Then
                        If strReturnTaxCodes = "" Then
                            strReturnTaxCodes = tax.TaxCode
                        Else
                            strReturnTaxCodes = strReturnTaxCodes & "," & tax.TaxCode
                        End If
                    End If
                End If
            Next
            If strReturnTaxCodes = "" Then
                ' Second pass absorbs floating-point noise. For example, 0.07 * 100 gives
                ' 7.000000000000001, which fails the exact test, but Math.Round to 2 places gives
                ' 7. The first code that matches is returned.
                Rate = Math.Round(Rate, 2)
                For Each tax In TaxCodeList
                    If Not tax Is Nothing Then
                        If tax.TaxPercentageRate = Math.Round(Rate * 100, 2) Then
                            Return (tax.TaxCode)
                        End If
                    End If
                Next
                ' No code matches even after rounding, so the rate falls back to the customer
                ' default code.
                Return VALRALIA_OPTIONS.Accounting.Current.Customers.cust_taxcode
            ElseIf strReturnTaxCodes.Contains(",") Then 'more than one tax code has same rate value, check defaults first for customers then exports, then defaults to first.
                Dim taxcodes() As String = strReturnTaxCodes.Split(",")
                For Each codes As String In taxcodes
                    If codes = VALRALIA_OPTIONS.Accounting.Current.Customers.cust_taxcode Then
                        Return VALRALIA_OPTIONS.Accounting.Current.Customers.cust_taxcode
                    ElseIf codes = VALRALIA_OPTIONS.Transfers.export_gst_code Then
                        Return VALRALIA_OPTIONS.Transfers.export_gst_code
                    End If
                Next
                ' Neither configured default is among the matches, so the earliest match in list
                ' order wins.
                Return strReturnTaxCodes.Split(",")(0)
            Else
                Return strReturnTaxCodes
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function LoadNetsuiteTaxCodes(ByRef NetsuiteConnection As NetSuiteService) As Boolean
        Try
            ' Loads only once. Later calls return True without needing a connection.
            If IsNothing(nsTAX_CODES) Then
                If Not IsNothing(NetsuiteConnection) Then
                    Dim t As New RalleBex.Tables.NetsuiteTables.NetsuiteSalesTaxCode
                    t._NetSuiteConnection = NetsuiteConnection
                    nsTAX_CODES = t.getItems({""}, True)
                Else
                    Return False
                End If
            End If
            Dim default_customer_taxcode = VALRALIA_OPTIONS.Accounting.Current.Customers.cust_taxcode

            Return True
        Catch ex As Exception
            MsgBox("Unable to load tax codes, " & ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' dRate is a fraction. Zero returns the first code flagged as export, and any other value
    ''' returns the first code whose rate equals dRate. No match gives Nothing.
    ''' </summary>
    Public Function getSalesTaxCodeByRate(ByVal dRate As Double, ByRef NetsuiteConnection As NetSuiteService) As SalesTaxItem
        Try
            ' If loading fails, nsTAX_CODES stays Nothing, the loop below throws, and the Catch
            ' returns Nothing.
            If IsNothing(nsTAX_CODES) Then LoadNetsuiteTaxCodes(NetsuiteConnection)
            For Each tax In nsTAX_CODES
                If dRate = 0 Then
                    If tax.export = True Then
                        Return tax
                    End If
                Else
                    ' A rate string such as "10%" becomes 10 after removing the sign and applying
                    ' Val, and 10 / 100 gives 0.1. The comparison is exact, with no rounding.
                    If Val(tax.rate.Replace("%", "")) / 100 = dRate Then
                        Return tax
                    End If
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Module
''' <summary>
''' One MYOB tax code row. It is filled either through Bind from a recordset or by setting its
''' properties directly.
''' </summary>
Public Class clsTaxRates
    Inherits RalleBex.Tables.ACTable
    Private _TaxCodeID As Nullable(Of Integer)
    Private _TaxCode As String
    Private _TaxCodeDescription As String
    Private _TaxPercentageRate As Double
    Private _TaxCodeTypeID As Nullable(Of Integer)

    Public Property TaxCodeID As Nullable(Of Integer)
        Get
            Return _TaxCodeID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _TaxCodeID = value
        End Set
    End Property

    Public Property TaxCode As String
        Get
            Return _TaxCode
        End Get
        Set(ByVal value As String)
            _TaxCode = value
        End Set
    End Property

    Public Property TaxCodeDescription As String
        Get
            Return _TaxCodeDescription
        End Get
        Set(ByVal value As String)
            _TaxCodeDescription = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a percentage, such as 10 for 10%, which is why callers multiply fractional rates by
    ''' 100 before comparing.
    ''' </summary>
    Public Property TaxPercentageRate As Double
        Get
            Return _TaxPercentageRate
        End Get
        Set(ByVal value As Double)
            _TaxPercentageRate = value
        End Set
    End Property

    Public Property TaxCodeTypeID As Nullable(Of Integer)
        Get
            Return _TaxCodeTypeID
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Try
                _TaxCodeTypeID = value
            Catch ex As Exception
                _TaxCodeTypeID = 0
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Passes the given table name through to ACTable, together with "id" and empty defaults for
    ''' the other arguments.
    ''' </summary>
    Public Sub New(ByVal strInputTable As String)
        MyBase.New(strInputTable, "id", "", Nothing)
    End Sub
End Class
