Partial Class frmProjekte
    Inherits System.Windows.Forms.Form

    Private WithEvents txtLimiteStd As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Private WithEvents txtLimite As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Private WithEvents txtBudget As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Private WithEvents txtBudgetStd As Infragistics.Win.UltraWinEditors.UltraNumericEditor

    Private WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents cmbMitarbeiter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents cmbWaehrung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents cmbAnsatz As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Private WithEvents cbMitGesp As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    Private WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Private WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Private WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Private WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel

    Private WithEvents btnProNr As Infragistics.Win.Misc.UltraButton
    Private WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton
    Private WithEvents btnDelete1 As Infragistics.Win.Misc.UltraButton
    Private WithEvents btnNeu1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Private WithEvents cbProjektGesperrt As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Private WithEvents cbKeineMWST As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Private WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblRapZusatz2 As System.Windows.Forms.Label
    Private WithEvents btnClose2 As Infragistics.Win.Misc.UltraButton
    Private WithEvents btnDelete2 As Infragistics.Win.Misc.UltraButton
    Private WithEvents btnNeu2 As Infragistics.Win.Misc.UltraButton
    Private WithEvents btnChange2 As Infragistics.Win.Misc.UltraButton
    Private WithEvents txtSucheCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Private WithEvents txtBemerkung6 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Private WithEvents txtBemerkung5 As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
