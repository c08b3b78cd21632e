' Reads every AccountRight item price matrix once, in pages of 500, and keeps the list in
' MyobItemPrices for the life of the object, so later calls reuse it without fetching again.
' getItemPrices returns that whole list when no item number is given. Otherwise it returns the
' entries whose item number equals the argument after trimming and upper-casing. Any exception
' yields Nothing.
Option Strict On
Option Explicit On

Imports RalleBex.ModTransfer
Imports RalleBex.Common.DatabaseFunctions

Namespace Tables.MYOB_Brivodex
Public Class ItemPrice
    Inherits Tables.MYOB.ItemPrice
    Protected MyobItemPrices As ArrayList

    Public Sub New()
    End Sub
    Public Function getItemPrices(Optional ByVal sItemNumbers As String = "") As ArrayList

        Try
            Dim oItemPrices As New Global.MYOB.AccountRight.SDK.Services.Inventory.ItemPriceMatrixService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            Dim oItemPricesPaged As Global.MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.Inventory.ItemPriceMatrix)
            Dim bFound As Boolean = (sItemNumbers.Trim <> "")
            Dim i As Integer = 0
            If IsNothing(MyobItemPrices) Then
                Dim oFetchedPrices As New ArrayList
                Do While True
                    oItemPricesPaged = New Global.MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.Inventory.ItemPriceMatrix)
                    oItemPricesPaged = oItemPrices.GetRange(_ConnectedDatabase._company_file, "?$skip=" & i & "&$top=500", _ConnectedDatabase._credentials)
                    For Each oItemPrice As Global.MYOB.AccountRight.SDK.Contracts.Version2.Inventory.ItemPriceMatrix In oItemPricesPaged.Items
                        oFetchedPrices.Add(oItemPrice)
                    Next
                    ' With a Count of 1200, pages are requested at skips 0, 500, 1000 and 1500
                    ' before the loop ends.
                    If i < oItemPricesPaged.Count Then
                        i += 500
                    Else
                        Exit Do
                    End If
                Loop
                MyobItemPrices = oFetchedPrices
            End If
            ' Only an exactly empty string returns the cached list itself. A blank string such as
            ' " " falls through and matches items whose number trims to empty.
            If sItemNumbers = "" Then Return MyobItemPrices

            Dim oItemPricesDesired As New ArrayList
            Dim ic As Integer = 0
            For Each oItemPrice As Global.MYOB.AccountRight.SDK.Contracts.Version2.Inventory.ItemPriceMatrix In MyobItemPrices
                ' This is a single exact match, so " ab-1 " matches item number "AB-1".
                If oItemPrice.Item.Number.ToUpper.Trim = sItemNumbers.ToUpper.Trim Then
                    oItemPricesDesired.Add(oItemPrice)
                    ic += 1
                End If
            Next
            Return oItemPricesDesired

        Catch ex As Exception
            Return Nothing
        End Try
    End Function




End Class
End Namespace
