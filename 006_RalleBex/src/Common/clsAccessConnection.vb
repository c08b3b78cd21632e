Imports RalleBex.Tables

Namespace Common
Public Class clsAccessConnection

    ''' <summary>
    ''' Binds the connection to the passed object.
    ''' </summary>
    ''' <param name="AccessDB">Database object to bind the connection to.</param>
    ''' <remarks></remarks>
    Public Sub BindDB(ByRef AccessDB As clsAccessDatabase)
        ' Binds the object's connection rather than the passed object, overwriting the shared
        ' connection.
        DatabaseFunctions.conAccessConnection = CType(AccessDB._Connection, clsAccessDatabase)
    End Sub


End Class
End Namespace
