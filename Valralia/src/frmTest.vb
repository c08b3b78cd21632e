''' <summary>
''' The window Button2 opens for the vendor account. Nothing in the program says what it shows,
''' so it is a plain empty form.
''' </summary>
Public Class frmTest
    Inherits System.Windows.Forms.Form
End Class
