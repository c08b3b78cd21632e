''' <summary>
''' This class adds nothing. Its behaviour comes from IxraVel.frmWarnings, which the
''' designer partial inherits.
''' </summary>
Public Class frmWarnings

End Class
