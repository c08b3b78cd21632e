Public Module NetSuite
    Public Sub Handle(r As Req)
        r.Text(501, "todo")
    End Sub
End Module
