' Maps rows of the coupon table, whose name is the Joomla table prefix followed by "awocoupon",
' and reads from it and from its "_history" table. getCouponRebates lists every coupon with its
' value and a rebate amount taken from its note text. getCouponOrderQty reads the first history
' row of an order to get the discounted quantity. Both methods return a default instead of raising
' an error, so callers never see a database or parse failure. The installed check is cached, so
' the table lookup runs at most once per instance.
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports Newtonsoft.Json

Namespace Virtuemart.V2

    Partial Public Class vm_awocoupon
        Inherits vmTable
        Private _coupon_value_type As String
        Private _exclude_giftcert As Boolean?

        ''' <summary>
        ''' Stays Nothing until _IsInstalled is first read, then holds the result of that single
        ''' lookup for the life of the instance.
        ''' </summary>
        Private __IsInstalled As Boolean?
        Public ReadOnly Property _IsInstalled As Boolean
            Get
                If IsNothing(__IsInstalled) Then
                    ' Backslashes and quotes in the table name are escaped so the name stays a
                    ' single string literal; the status query returns one row when the table
                    ' exists and none when it doesn't.
                    Dim sSQL As String = "SHOW TABLE STATUS WHERE Name = '" & Replace(Replace(Me._INPUT_TABLE, "\", "\\"), "'", "''") & "';"
                    Dim dt As DataTable = GetDataTable(sSQL)
                    __IsInstalled = (dt.Rows.Count > 0)
                End If
                Return __IsInstalled
            End Get
        End Property

        Public Property id As Integer?
        Public Property estore As String
        Public Property coupon_code As String
        Public Property passcode As String
        Public Property upc As String
        Public Property parent_type As String
        Public Property coupon_value_type As String
            Get
                Return _coupon_value_type
            End Get
            Set(value As String)
                _coupon_value_type = value
            End Set
        End Property
        Public Property coupon_value As Double?
        Public Property coupon_value_def As String
        Public Property function_type As String
        Public Property num_of_uses_total As Integer?
        Public Property num_of_uses_customer As Integer?
        Public Property min_value As Double?
        Public Property discount_type As String
        Public Property user_type As String
        Public Property startdate As Date?
        Public Property expiration As Date?
        Public Property exclude_giftcert As Boolean?
            Get
                Return _exclude_giftcert
            End Get
            Set(value As Boolean?)
                _exclude_giftcert = value
            End Set
        End Property
        Public Property order_id As Integer?
        Public Property template_id As Integer?
        Public Property created_at As Date?
        Public Property updated_at As Date?
        Public Property state As String
        Public Property published As Integer
        Public Property note As String
        Public Property params As String

        Public Sub New(sTableHeader As String)
            ' The same prefixed name is given as both table arguments, with "id" as the key field.
            MyBase.New(sTableHeader & "awocoupon", "id", sTableHeader & "awocoupon")
            JOOMLA_TABLE_HEADER = sTableHeader

        End Sub

        Public Function getCouponRebates() As List(Of GESaleCoupon)

            Try
                ' A missing coupon table yields an empty list rather than a failing SELECT.
                If Not Me._IsInstalled Then
                    Return New List(Of GESaleCoupon)
                End If
                Dim sSQL As String = "SELECT * FROM " & SafeName(Me._INPUT_TABLE) & " ORDER BY " & SafeName(Me._INDEX_FIELD) & ";"

                Dim dt As DataTable = GetDataTable(sSQL)
                Dim cpnlist As New List(Of GESaleCoupon)
                For Each row As Object In dt.Rows
                    Dim sNote As String = row("note").ToString.ToLower
                    Dim iRebate As Double = 0
                    If sNote.Contains("rebate:") Then
                        ' For example, the note "Promo" CRLF "Rebate: 5.50" is lowercased and
                        ' prefixed with a space, then split on "rebate:" into " promo" CRLF and "
                        ' 5.50". Part 1 is cut at the first CR or LF, giving " 5.50", which Val
                        ' reads as 5.5. The leading space keeps part 0 non-empty even when a note
                        ' starts with the marker. A note ending in the marker has no part 1, so
                        ' the whole method falls to the catch.
                        iRebate = Val((" " & sNote).Split({"rebate:"}, StringSplitOptions.RemoveEmptyEntries)(1).Split(vbCrLf.ToCharArray)(0))
                    End If
                    ' coupon_value is turned to text with the invariant culture because Val only
                    ' reads a dot as the decimal point; a DBNull value becomes empty text and so
                    ' 0.
                    cpnlist.Add(New GESaleCoupon() With {.Code = row("coupon_code").ToString, .DiscountAmount = Val(Convert.ToString(row("coupon_value"), System.Globalization.CultureInfo.InvariantCulture)), .RebateAmount = iRebate})
                Next
                Return cpnlist

            Catch ex As Exception
                ' Any failure, including one bad note, drops every coupon and returns an empty
                ' list.
                Return New List(Of GESaleCoupon)
            End Try
        End Function

        Public Function getCouponOrderQty(iOrderID As Integer) As Integer

            Try
                Dim sSQL As String = "SELECT details" &
                " FROM " & SafeName(_INPUT_TABLE & "_history") &
                " WHERE order_id = " & iOrderID &
                ";"
                Dim dt As DataTable = GetDataTable(sSQL)
                If IsNothing(dt) Then
                    Return 1
                End If
                If dt.Rows.Count < 1 Then
                    Return 1
                End If
                ' Only the first history row is used. The JSON text is cut at the first
                ' ',"cart_items":' and closed again with "}", so only the fields before cart_items
                ' are parsed.
                Dim oCPNHist As CouponHistory = JsonConvert.DeserializeObject(Of CouponHistory)(dt.Rows(0)("details").ToString.Split({",""cart_items"":"}, StringSplitOptions.RemoveEmptyEntries)(0) & "}")

                If Not IsNothing(oCPNHist.processed_coupons) AndAlso Not IsNothing(oCPNHist.processed_coupons.first) Then
                    If Not IsNothing(oCPNHist.processed_coupons.first.first) Then
                        ' The innermost "first" value is turned back into JSON text and parsed a
                        ' second time, as ProcessedCoupons.
                        Dim oPCPNs As ProcessedCoupons = JsonConvert.DeserializeObject(Of ProcessedCoupons)(oCPNHist.processed_coupons.first.first.ToString)
                        If Not IsNothing(oPCPNs.total_discount_qty) Then
                            Return oPCPNs.total_discount_qty
                        End If
                    End If
                End If
                ' A quantity of 1 is returned whenever no history row, coupon entry or quantity is
                ' found, and also on any error.
                Return 1
            Catch ex As Exception
                Return 1
            End Try
        End Function

    End Class

End Namespace
