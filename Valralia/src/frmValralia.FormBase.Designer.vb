Partial Class frmValralia
    Inherits System.Windows.Forms.Form

End Class
