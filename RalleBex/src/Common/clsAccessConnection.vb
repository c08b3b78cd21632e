Imports RalleBex.Tables

Namespace Common
Public Class clsAccessConnection

    ''' <summary>
    ''' Binds the connection to the passed object.
    ''' </summary>
    ''' <param name="AccessDB">Database object to bind the connection to.</param>
    ''' <remarks></remarks>
    Public Sub BindDB(ByRef AccessDB As clsAccessDatabase)
        ' Replaces the shared connection for every caller, so the latest BindDB call wins.
        DatabaseFunctions.conAccessConnection = AccessDB
    End Sub


End Class
End Namespace
