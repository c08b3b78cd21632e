Namespace Common
Public Class clsMYSQLNetConnection

    ''' <summary>
    ''' Binds the connection to the passed object.
    ''' </summary>
    ''' <param name="MySQLDB">Database object to bind the connection to.</param>
    ''' <remarks></remarks>
    Public Sub BindDB(ByRef MySQLDB As RalleBex.Tables.clsMYSQL_NET)
        ' Replaces the shared V2 connection for every caller; the latest bind wins.
        DatabaseFunctions.conMYSQLDB_V2Connection = MySQLDB
    End Sub

End Class
End Namespace
