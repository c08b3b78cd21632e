' Holds one page of typed results, a link to the next page, and a total Count that may be Nothing.
Namespace Models.MYOB_Brivodex

Friend Class PageItems(Of T)
    Public Property Items As List(Of T)
    Public Property NextPageLink As String
    Public Property Count As Integer?
End Class
End Namespace
