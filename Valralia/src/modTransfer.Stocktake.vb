' Builds NetSuite inventory adjustment headers with fixed reference ids and a per-part memo, and
' reports stocktake updates as a Boolean.
Imports RalleBex.com.netsuite.webservices

Partial Module modTransfer

#Region "Full stocktakes"

    ''' <summary>
    ''' iPart only feeds the memo, so part 3 gives "...: Part 3"; any exception yields Nothing,
    ''' which callers must check.
    ''' </summary>
    Private Function CreateNewAdjustment(iPart As Integer) As InventoryAdjustment
        Try
            Dim na As New InventoryAdjustment
            na.postingPeriod = New RecordRef
            na.postingPeriod.internalId = 116
            na.account = New RecordRef
            na.account.internalId = 339
            na.memo = "Serialized no Serials Opening Balances: Part " & iPart
            na.tranDate = Date.Parse("2018-02-28")
            ' Without this flag the generated SOAP serializer leaves tranDate out of the request.
            na.tranDateSpecified = True
            na.department = New RecordRef
            na.department.internalId = 6
            na.class = New RecordRef
            na.class.internalId = 1
            na.location = New RecordRef
            na.location.internalId = 4
            na.subsidiary = New RecordRef
            na.subsidiary.internalId = 1
            ' Starts empty so that adjustment lines can be appended after creation.
            na.inventoryList = New InventoryAdjustmentInventoryList
            na.adjLocation = New RecordRef
            na.adjLocation.internalId = 4
            Return na
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows a message box and returns False on an exception, otherwise True.
    ''' </summary>
    Private Function UpdateStocktake() As Boolean

        Try

            Return True

        Catch ex As Exception
            MsgBox("Error updating stocktake")
            Return False
        End Try
    End Function

#End Region


End Module
