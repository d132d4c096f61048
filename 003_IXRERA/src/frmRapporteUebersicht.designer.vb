Partial Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbRapport As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents btnDrucken As System.Windows.Forms.Button
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents lblGJahr As System.Windows.Forms.Label
    Friend WithEvents lblTag As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RBRapportNr As System.Windows.Forms.RadioButton
    Friend WithEvents RBZeitbereich As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnDrucken2 As System.Windows.Forms.Button
    Friend WithEvents MenuItem2 As MenuItem
    Friend WithEvents mnuJJJJKW As MenuItem

    Friend WithEvents dtpRapDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbWaehrung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneAnzahlFW As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMinuten As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneStunden As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbGJahr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbKurzzeichen1 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbLeistungsbezeichnung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbLeistungscode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
End Class
