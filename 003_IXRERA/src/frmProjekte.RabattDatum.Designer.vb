Partial Class frmProjekte
	Inherits System.Windows.Forms.Form

    Private WithEvents cmbLeistungenGruppen As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Private WithEvents txtRabattLeistungen As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Private WithEvents txtRabattRechnungen As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblRabattLeistungen As System.Windows.Forms.Label
    Friend WithEvents lblRabattRechnungen As System.Windows.Forms.Label
    Friend WithEvents lblEroeffnung As System.Windows.Forms.Label
    Private WithEvents umeDatEroeffnung As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents btnMitarbeiter As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lbProjektMitarbeiter As System.Windows.Forms.ListBox
    Friend WithEvents umeDatMut As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Private WithEvents umeDatEnde As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents KnopfSesamFibu As System.Windows.Forms.Button

End Class
