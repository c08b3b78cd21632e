Namespace Common
Public Class clsMYSQLConnection

    ''' <summary>
    ''' Binds the connection to the passed object.
    ''' </summary>
    ''' <param name="MySQLDB">Database object to bind the connection to.</param>
    ''' <remarks></remarks>
    Public Sub BindDB(ByRef MySQLDB As RalleBex.Tables.clsMYSQLDatabase)
        ' Replaces the shared connection for every caller, so the latest BindDB call wins.
        DatabaseFunctions.conMYSQLDatabaseConnection = MySQLDB
    End Sub

End Class
End Namespace
