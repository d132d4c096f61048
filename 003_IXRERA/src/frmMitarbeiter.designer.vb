Partial Class frmMitarbeiter
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtSucheKurzz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKurzzeichen As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtBemerkung4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBemerkung3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBemerkung2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBemerkung1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFunktion As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uneStundenAnsatz8 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneStundenAnsatz7 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneStundenAnsatz6 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneStundenAnsatz5 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneStundenAnsatz4 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneStundenAnsatz3 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneStundenAnsatz2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneStundenAnsatz1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents btnChangeSI As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteSI As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeuSI As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbMitarbeiterGesperrt As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
