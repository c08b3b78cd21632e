' Holds an account reference as four plain string properties, none validated.
Namespace Tables.CYMELIA_Brivodex
Public Class ExpenseAccount

    Public Property UIDGuid As String
    Public Property Name As String
    Public Property DisplayID As String
    Public Property URI As String
End Class
End Namespace
