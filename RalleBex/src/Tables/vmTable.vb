Namespace Tables
    ''' <summary>
    ''' Base of the VirtueMart tables: a MySQL table whose name is the Joomla prefix, the
    ''' VirtueMart prefix ("vm_" in VirtueMart 1, "virtuemart_" in VirtueMart 2) and the table name.
    ''' </summary>
    Public MustInherit Class vmTable
        Inherits MYSQL_Table

        Protected _JOOMLA_HEADER As String = ""
        Protected _TABLE_HEADER As String = "vm_"
        Protected _TABLE_NAME As String = ""

        Public Sub New(ByVal strINPUT_TABLE As String, Optional strINDEX_FIELD As String = "id", Optional strOUTPUT_TABLE As String = "", Optional BaseClass As Object = Nothing)
            MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE, BaseClass)
        End Sub
    End Class
End Namespace
