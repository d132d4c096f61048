Partial Class frmFakturenFakturieren
    Inherits System.Windows.Forms.Form

    Friend WithEvents uneFakNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents dtpFakDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtKommRech As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblVonProNr As System.Windows.Forms.Label
    Friend WithEvents lblvonProjekt As System.Windows.Forms.Label
    Friend WithEvents uneFakNrKreisVon As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneFakNrKreisBis As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmbBisProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbWordBearbeiten As System.Windows.Forms.CheckBox
    Friend WithEvents cbRapZusatzSchreiben As System.Windows.Forms.CheckBox
    Friend WithEvents btnProSuchen As System.Windows.Forms.Button
    Friend WithEvents btnWahl As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSaveFunk As Infragistics.Win.Misc.UltraButton

End Class
