''' <summary>
''' Holds one shared, writable table-header string that starts out empty.
''' </summary>
Module modOpencart
    Public OPENCART_TABLE_HEADER As String = ""
End Module
