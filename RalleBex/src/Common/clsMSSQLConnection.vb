Namespace Common
Public Class clsMSSQLConnection

    ''' <summary>
    ''' Binds the connection to the passed object.
    ''' </summary>
    ''' <param name="MSSQLDB">Database object to bind the connection to.</param>
    ''' <remarks></remarks>
    Public Sub BindDB(ByRef MSSQLDB As RalleBex.Tables.clsMSSQLDatabase)
        ' Replaces the shared connection for every caller, so the latest BindDB call wins.
        DatabaseFunctions.conMSSQLDatabaseConnection = MSSQLDB
    End Sub

End Class
End Namespace
