Partial Class frmRapporteBearbeiten
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnProSuchen As Button
    Friend WithEvents txtSaldo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uneProAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblProAnz As Label
    Friend WithEvents uneRabatt As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblRabatt As Label
    Friend WithEvents btnValidieren As Button
    Friend WithEvents UltraSpellChecker As Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker
    Friend WithEvents txtKommentar As RichTextBox
    Friend WithEvents lblProInfo As Label
End Class
