Namespace Fairscan
    ''' <summary>
    ''' The new customers (tblNewCust) that Fairscan records, keyed on new_cust_id. Rows not yet
    ''' Exported are the ones still to send to the accounting system.
    ''' </summary>
    Public Class fs_newcust
        Inherits RalleBex.Tables.ACTable

        Public Property new_cust_id As Integer?
        Public Property external_id As String
        Public Property Exported As Boolean?

        Public Sub New()
            MyBase.New("tblNewCust", "new_cust_id", "tblNewCust", Nothing)
        End Sub

        ''' <summary>
        ''' Stores the accounting ID on the new customer and marks it Exported.
        ''' </summary>
        Public Function setExternalID(ByVal iNewCustID As Integer, ByVal sExternalID As String) As Boolean
            Try
                Dim oCustomer As New fs_newcust With {._ConnectedDatabase = Me._ConnectedDatabase, .new_cust_id = iNewCustID, .external_id = sExternalID, .Exported = True}
                Return oCustomer.Store(False, "", False)
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' The debtors (DEBTOR DETAILS TABLE) that Fairscan bills, keyed on id.
    ''' </summary>
    Public Class fs_debtor
        Inherits RalleBex.Tables.ACTable

        Public Property id As Integer?
        Public Property Licensee As Integer?
        Public Property accountcode As String
        Public Property shortname As String
        Public Property SortVal As String
        Public Property external_id As String
        Public Property cardid As String
        Public Property ChangeControl As String
        Public Property na_company As String
        Public Property na_street As String
        Public Property na_suburb As String
        Public Property na_country As String
        Public Property postcode As String
        Public Property na_phone As String
        Public Property mobile As String
        Public Property na_fax_no As String
        Public Property Email As String
        Public Property salesperson_name As String
        Public Property Notes As String
        Public Property cgd_disc_value As Double?
        Public Property Option2 As Integer?

        Public Sub New()
            MyBase.New("DEBTOR DETAILS TABLE", "id", "DEBTOR DETAILS TABLE", Nothing)
        End Sub
    End Class
End Namespace
