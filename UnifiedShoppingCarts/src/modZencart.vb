''' <summary>
''' Shared program-wide; starts empty and any code may reassign it.
''' </summary>
Module modZencart

    'Dim's the Public Module Variables
    Public ZENCART_TABLE_HEADER As String = ""

End Module
