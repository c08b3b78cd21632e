Imports RalleBex.Tables

Namespace Common
Public Class clsMYOBConnection

    ''' <summary>
    ''' Binds the connection to the passed object.
    ''' </summary>
    ''' <param name="MyobDB">Database object to bind the connection to.</param>
    ''' <remarks></remarks>
    Public Sub BindDB(ByRef MyobDB As clsMYOBClassic)

        ' The direct connection takes priority; if both are set, the ODBC one is never bound.
        If MyobDB._Connection IsNot Nothing Then
            DatabaseFunctions.conMYOBDatabaseConnection = MyobDB._Connection

        ElseIf MyobDB._ODBC_Connection IsNot Nothing Then
            DatabaseFunctions.conMYOBODBCConnection = MyobDB._ODBC_Connection
        Else
            ' With neither connection set, the shared fields keep their previous values and only a
            ' minor error is logged.
            DatabaseFunctions._LogErrors.AddGenericError(Nothing, Me.GetType.Name, Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to bind database, database not set", "")
        End If

    End Sub
End Class
End Namespace
