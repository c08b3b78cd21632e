Namespace Common
''' <summary>
''' Helper class for part of the searches to hold the required values for
''' field search, search text, field type and operand type.
''' </summary>
''' <remarks></remarks>
Public Class SearchCriteria
    ''' <summary>
    ''' Holds the field name being searched on
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Field As String
    ''' <summary>
    ''' Holds the search text for the search
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SearchText As String
    ''' <summary>
    ''' Holds the field type for the search
    ''' </summary>
    ''' <remarks></remarks>
    Public Property FieldType As Type
    ''' <summary>
    ''' Holds the operand for the search
    ''' </summary>
    ''' <remarks></remarks>
    Public Property OperandType As OperandType
End Class
End Namespace
