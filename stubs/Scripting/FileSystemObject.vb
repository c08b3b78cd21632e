' Stand-in for Scripting.FileSystemObject (the COM scripting runtime is not available here).
' Only the member the program calls: FileExists.
Public Class FileSystemObject
    Public Function FileExists(FileSpec As String) As Boolean
        Return System.IO.File.Exists(FileSpec)
    End Function
End Class
