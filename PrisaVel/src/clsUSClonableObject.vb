Public Class clsUSClonableObject
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a SHALLOW copy of this object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ShallowCopy() As clsUSClonableObject
        Return CType(Me.MemberwiseClone(), clsUSClonableObject)
    End Function
End Class
