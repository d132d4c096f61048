Partial Class frmRapporteBearbeiten
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblProjektNr As System.Windows.Forms.Label
    Friend WithEvents lblRapJahr As System.Windows.Forms.Label
    Friend WithEvents lblStd As System.Windows.Forms.Label
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnTextKons As System.Windows.Forms.Button
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dtpRapDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbProjekteNummer As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblBemerkungen As System.Windows.Forms.Label
    Friend WithEvents cmbLeistungscode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbLeistungsbezeichnung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneAnsatzBetrag As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmbAnsatzNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtRapJahr As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uneFaktorBetrag As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMinuten As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneStunden As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtZeitBis As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtZeitVon As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents uneAnzahlFW As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmbWaehrung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblRapportArt As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
