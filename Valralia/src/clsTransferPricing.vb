' Abstract base for pricing transfers: it names the transfer "Pricing" and holds a price-level
' collection for derived classes to fill and use.
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports PrisaVel
Imports RalleBex
Imports IxraVel
Imports USMessenger
Imports UnifiedShoppingCarts

Public MustInherit Class clsTransferPricing
    Inherits clsUSTransfer

    ''' <summary>
    ''' Reports Failed without using any argument, so the Brivodex pricing path only works where a
    ''' derived class overrides it.
    ''' </summary>
    Public Overridable Function RunBrivodexFunction(ByRef oItem As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item, ByRef FormProgressBar As ProgressBar, ByRef lblStatusLabel As ToolStripStatusLabel) As TransferStatus
        Return TransferStatus.Failed
    End Function

    Private MyMYSQL As New Common.clsMYSQLNetConnection
    Public nvcPricingLevels As System.Collections.Specialized.NameValueCollection

#Region "Initialize"

    Public Sub New()
        Me._Description = "Pricing"

    End Sub
#End Region


End Class
