' Plain data holder for one item image's name, encoded_image text, path, url and Guid, with no
' behaviour.
Imports System.IO
Imports System.Web
Imports System.Timers


Namespace Tables.GenericEntites
    Public Class GEItemImage

        Public name As String

        Public encoded_image As String

        Public path As String

        Public url As String

        Public uid As Guid

    End Class

End Namespace
