Partial Class frmAdressen
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtZusN1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnZusatzfelderDefinieren As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtZusN14 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus14 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN13 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus13 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN12 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus12 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN20 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus20 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN19 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus19 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN18 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus18 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN17 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus17 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN16 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus16 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusN15 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZus15 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSuchBem As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnClose3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSpeichern3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtBemerkungSuche As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBemerkung As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnNeu4 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtOrdner As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDelDatei As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose4 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete4 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtPfadDokumente As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cb1 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnClose6 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete6 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu6 As Infragistics.Win.Misc.UltraButton
End Class
