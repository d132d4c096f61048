Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Partial Class frmAusUms
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmbBisLst As UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonLst As UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbAnsatzNr As UltraWinEditors.UltraComboEditor
    Friend WithEvents ComboInstalledPrinters As UltraWinEditors.UltraComboEditor
    Friend WithEvents rbSortTotal As System.Windows.Forms.RadioButton
    Friend WithEvents cbProMitSeitenumbruch As System.Windows.Forms.CheckBox
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
