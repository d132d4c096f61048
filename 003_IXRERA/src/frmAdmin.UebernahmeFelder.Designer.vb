Partial Class frmAdmin
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnLstEinlesen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtImportDB As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblImportDB As Label
    Friend WithEvents cbZahlungen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbLeistungen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnSageDebi As Infragistics.Win.Misc.UltraButton
End Class
