Partial Class frmOutlookSync
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmbBisAdr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonAdr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbErinnerungsZeit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneErrMinuten As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cbMitGesp As System.Windows.Forms.CheckBox
End Class
