Partial Class frmOptionForm
    Inherits System.Windows.Forms.Form

End Class
