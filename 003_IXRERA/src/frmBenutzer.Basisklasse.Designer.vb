Partial Class frmBenutzer
    Inherits System.Windows.Forms.Form

End Class
