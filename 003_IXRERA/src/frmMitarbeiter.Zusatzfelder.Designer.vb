Partial Class frmMitarbeiter
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnCopy2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnChange2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents umeAusDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents umeEinDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cbMitGespSollzeit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblDatumVisum1 As Label
    Friend WithEvents umeDatumVisum1 As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents btnNeuSIVJ As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDrucken As Button
End Class
