' Declares the abstract table type whose subclasses must supply item lookup, row fetch, save,
' batch save and delete. Construction only forwards its four arguments, unchanged, to
' GenericTable.
Namespace Tables
    Public MustInherit Class BaseTable
        Inherits GenericTable

        Public Sub New(ByVal strINPUT_TABLE As String, Optional ByVal strINDEX_FIELD As String = "id", Optional ByVal strOUTPUT_TABLE As String = "", Optional BaseClass As Object = Nothing)
            MyBase.New(strINPUT_TABLE, strINDEX_FIELD, strOUTPUT_TABLE, BaseClass)
        End Sub
        Public MustOverride Function GetItem(sCriterias() As String) As Object
        Public MustOverride Function GetRows(sCriterias() As String) As Object()
        Public MustOverride Function Save(sCriterias() As String) As Object
        Public MustOverride Function SaveITems(oItems() As BaseTable) As Object

        ''' <summary>
        ''' With sIDS left as Nothing, each override decides what the delete covers.
        ''' </summary>
        Public MustOverride Function Delete(Optional sIDS() As String = Nothing) As Boolean
    End Class

End Namespace
