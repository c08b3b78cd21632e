' Stand-in for the MYOB AccountRight SDK, written from the calls that RalleBex and IxraVel make.
' Accounts, categories, currencies, journals, jobs and tax codes.
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact

Namespace Contracts.Version2.GeneralLedger

    Public Class Account
        Public Property UID As Guid
        Public Property DisplayID As String
        Public Property Name As String
        Public Property IsHeader As Boolean
    End Class

    ''' <summary>
    ''' Like the other links in this stub, it lacks the URI property that the SDK's links carry.
    ''' </summary>
    Public Class AccountLink
        Public Property UID As Guid
        Public Property DisplayID As String
        Public Property Name As String
    End Class

    Public Class Category
        Public Property UID As Guid
        Public Property DisplayID As String
    End Class

    Public Class CategoryLink
        Public Property UID As Guid
        Public Property DisplayID As String
    End Class

    Public Class Currency
        Public Property UID As Guid
        Public Property Code As String
    End Class

    Public Class GeneralJournal
        Public Property UID As Guid
        Public Property DisplayID As String
        Public Property DateOccurred As DateTime
        Public Property Memo As String
        Public Property Category As CategoryLink
        Public Property Lines As List(Of GeneralJournalLine)
    End Class

    Public Class GeneralJournalLine
        Public Property Account As AccountLink
        Public Property Memo As String
        Public Property Job As JobLink
        Public Property Amount As Decimal
        Public Property IsCredit As Boolean
        Public Property TaxCode As TaxCodeLink
    End Class

    Public Class Job
        Public Property UID As Guid
        Public Property Number As String
        Public Property Name As String
        Public Property IsHeader As Boolean
        Public Property IsActive As Boolean
        Public Property LinkedCustomer As CustomerLink
    End Class

    Public Class JobLink
        Public Property UID As Guid
        Public Property Number As String
    End Class

    Public Class TaxCode
        Public Property UID As Guid
        Public Property Code As String
        Public Property Description As String
        ''' <summary>
        ''' Type is a plain nullable Integer in this stub, where the SDK types it with its tax code
        ''' type enum.
        ''' </summary>
        Public Property Type As Integer?
        Public Property Rate As Decimal
        Public Property Created As DateTime?
        Public Property LastModified As DateTime?
        Public Property RowVersion As String
    End Class

    Public Class TaxCodeLink
        Public Property UID As Guid
        Public Property Code As String
    End Class

End Namespace
