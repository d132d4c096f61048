Partial Class frmAdressen
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSuchBem As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents btnDrucken As System.Windows.Forms.Button
    Friend WithEvents btnTwixTel As System.Windows.Forms.Button
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents btnProjekte As System.Windows.Forms.Button
    Friend WithEvents lbSTE As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents umeAHVN As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents umeAHV As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents umeAHVFN As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents umeAHVF As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnCopy2 As System.Windows.Forms.Button
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraButton3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtSucheOrt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSuchePLZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSucheSuchschluessel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboUAdressen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtAnrede As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKurzadresse As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBriefanrede2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBriefanrede1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
