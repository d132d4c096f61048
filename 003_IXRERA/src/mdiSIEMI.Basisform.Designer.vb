Partial Class mdiSIEMI
    Inherits System.Windows.Forms.Form

End Class
