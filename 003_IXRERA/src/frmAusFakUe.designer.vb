Partial Class frmAusFakUe
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblAbteilung As System.Windows.Forms.Label
    Friend WithEvents gbSort As System.Windows.Forms.GroupBox
    Friend WithEvents rbSortFakNr As System.Windows.Forms.RadioButton
    Friend WithEvents rbSortFakDat As System.Windows.Forms.RadioButton
    Friend WithEvents rbSortPro As System.Windows.Forms.RadioButton
    Friend WithEvents rbSortSaldo As System.Windows.Forms.RadioButton
    Friend WithEvents lbBetragVon As System.Windows.Forms.Label
    Friend WithEvents lbBetragBis As System.Windows.Forms.Label
    Friend WithEvents rbZahlungen As System.Windows.Forms.RadioButton
    Friend WithEvents lblBisProNr As System.Windows.Forms.Label
    Friend WithEvents lblVonProNr As System.Windows.Forms.Label
    Friend WithEvents lblBisPro As System.Windows.Forms.Label
    Friend WithEvents lblvonPro As System.Windows.Forms.Label
    Friend WithEvents lblProGru As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rbFaellig As System.Windows.Forms.RadioButton
    Friend WithEvents lblStichDatum As System.Windows.Forms.Label
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents cbGruProjekte As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbBisProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpStichDatum As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneVonBetrag As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneBisBetrag As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    Friend WithEvents lbProjektgruppen As System.Windows.Forms.ListBox
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents lbBanken As System.Windows.Forms.Label
    Friend WithEvents cmbBanken As Infragistics.Win.UltraWinEditors.UltraComboEditor
End Class
