Partial Class frmAdressen
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtBemerkung4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBemerkung3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBemerkung2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBemerkung1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFAdressId As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents KnopfSesamAdr As Button
    Friend WithEvents cmbSprache As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtFVorname As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbAnschrift As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnClose2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSpeichern2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtZusN11 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus11 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN10 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus10 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN9 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus9 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN8 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus8 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN7 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus7 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN6 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus6 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN5 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus5 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
