' Describes a company file by Id, name, library path and product version, and IsNew is true while
' Id still holds the default Guid.
Namespace Models.MYOB_Brivodex
Public Class CompanyModel
    Public Property Id As Guid
    Public ReadOnly Property IsNew As Boolean
        Get
            Return Id = Guid.Empty
        End Get
    End Property

    Public Property Name As String
    Public Property LibraryPath As String
    Public Property ProductVersion As String
End Class
End Namespace
