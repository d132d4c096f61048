Partial Class frmAusArbPro1
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblbPro As System.Windows.Forms.Label
    Friend WithEvents lblvonPro As System.Windows.Forms.Label
    Friend WithEvents lblProGru As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbBisProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
End Class
