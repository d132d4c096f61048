Partial Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnValidieren2 As System.Windows.Forms.Button
    Friend WithEvents btnValidieren As System.Windows.Forms.Button
    Friend WithEvents uneAnzeigeTageVorher As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lbAnzeigeTageVorher As System.Windows.Forms.Label
    Friend WithEvents cmbWelchePendenzen As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbWelchePendenzen2 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbWelchePendenzen3 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmProzentErledigt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cbgelesen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtBemerkungen As System.Windows.Forms.RichTextBox
    Friend WithEvents txtKommentar As System.Windows.Forms.RichTextBox
    Friend WithEvents cmVerantwortlicher As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDauer As System.Windows.Forms.Label
    Friend WithEvents uneDauer As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblFristIntern As System.Windows.Forms.Label
    Friend WithEvents dtpDatFristIntern As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmFristIntern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmDauer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAnhangNeu As System.Windows.Forms.Button
    Friend WithEvents btnAnhang As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
