' Turns pay splits into NetSuite check line items, one per split that has an account, in the order
' the splits arrive. Each item's account, department, customer, class, pay item and location are
' resolved from names to internal IDs through lookup helpers. A lookup that throws is rethrown, so
' the caller gets no partial array.
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.com.sun.xml.rpc

Partial Class Transfer
    Private Function GetCheckPaySplitItems(splits As List(Of PaySplit)) As CheckItem()

        ' Starts empty, so input with no usable split yields a zero-length array rather than
        ' Nothing.
        Dim array As CheckItem() = {}

        ' VB string comparison treats Nothing as empty, so splits whose account is Nothing are
        ' skipped as well.
        Dim splitsWithAccount = (From s In splits Where s.Account <> "")

        For Each split In splitsWithAccount
            Dim expense As New CheckItem
            Try


                ' The references exist before any lookup, so they are non-null even if a
                ' lookup throws. A failed lookup is passed on to the caller, so no partly
                ' filled item is added.
                expense.[class] = New RecordRef
                expense.department = New RecordRef
                expense.customer = New RecordRef
                expense.item = New RecordRef
                expense.location = New RecordRef

                expense.account = New RecordRef
                expense.account.internalId = GetAccountInternalID(split.Account)

                expense.department.internalId = GetDepartmentInternalID(split.Department)
                expense.customer.internalId = GetEntityInternalID(split.CustomerCentre, "customer")
                Dim classNullTest As String = split.LineMemo

                ' An empty or missing class name falls back to the line memo; e.g. ClassName ""
                ' with LineMemo "Ops" looks up class "Ops".
                expense.[class].internalId = GetClassInternalID(If(split.ClassName = "", classNullTest, If(split.ClassName Is Nothing, classNullTest, split.ClassName)))

                expense.item.internalId = GetPayItemInternalID(split.PayItem)

                expense.amountSpecified = True
                expense.amount = split.Amount

                expense.descriptionSpecified = True

                ' Only a Nothing memo falls back to the customer centre; an empty memo is kept as
                ' it is.
                expense.description = If(split.LineMemo Is Nothing, split.CustomerCentre, split.LineMemo)

                expense.location.internalId = GetLocationInternalID(split.LocationName)

            Catch ex As Exception
                Throw
            End Try
            array = PrisaVel.Utils.AddNetSuiteArrayItem(array, expense)

        Next

        Return array

    End Function

End Class
