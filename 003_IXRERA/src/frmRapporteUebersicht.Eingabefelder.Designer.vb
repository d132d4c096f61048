Partial Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmbAnsatzNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteNummer As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneAnsatzBetrag As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbKurzzeichen As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cbLstFesthalten As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbTextFest As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtZeitBis As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtZeitVon As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnNeuSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSuchen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCopy As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbAnzahlFesthalten As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uneRapNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneRapNr1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents btnHeute As Infragistics.Win.Misc.UltraButton

    Friend WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton

    Friend WithEvents txtSaldo As Infragistics.Win.UltraWinEditors.UltraTextEditor

    Friend WithEvents uneFaktorBetrag As Infragistics.Win.UltraWinEditors.UltraNumericEditor

    Friend WithEvents PanelTageszeiten As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtZeit2b As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtZeit2v As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtZeit1b As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtZeit1v As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
End Class
