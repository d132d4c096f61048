Partial Class frmAdressen
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnChange6 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtSucheText As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSucheCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCode5 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnClose5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnChange5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAnsprechpersonen As System.Windows.Forms.Button
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents umeGebDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents umeGebDatF As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents lbUID As System.Windows.Forms.Label
    Friend WithEvents txtUID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbAdresseGesperrt As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbMitGesp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ColumnHeaderTitel As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnvCard As System.Windows.Forms.Button
    Friend WithEvents DsAdressen1 As IXRERA.dsAdressen
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents UltraPanelPreiview As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents ulKeinDokument As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBoxPreview As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents cbVorschau As System.Windows.Forms.CheckBox
    Friend WithEvents UltraTrackBarPreview As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ucSeite As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtSucheEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSucheTel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtSucheZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnAnhang As System.Windows.Forms.Button
    Friend WithEvents btnDateiEinfuegen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDateiKopieren As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtSuchschluessel As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
