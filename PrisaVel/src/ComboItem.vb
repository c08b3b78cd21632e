''' <summary>
''' Holds id, name and value strings; ToString returns the name alone, so displays show it.
''' </summary>
Public Class ComboItem
    Inherits clsUSClonableObject

    Public id As String
    Public name As String
    Public value As String


    Public Overrides Function ToString() As String
        Return name
    End Function


End Class
