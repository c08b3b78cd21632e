''' <summary>
''' Pairs a name with a string array; ToString returns only the name.
''' </summary>
Public Class ComboBoxLists
    Inherits clsUSClonableObject

    Public name As String
    Public Items As String()

    Public Overrides Function ToString() As String
        Return name
    End Function


End Class
