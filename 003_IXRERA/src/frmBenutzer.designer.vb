Partial Class frmBenutzer
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtPasswortW As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPasswort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBenutzer As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbKurzz As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbStatus As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents DsAdressen As Global.IXRERA.dsAdressen
    Friend WithEvents DsAdressenBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents btnDefault As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MenuId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Hauptmenu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Untermenu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Untermenu2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Admin As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents User1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents User2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents User3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents User4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents User5 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents User6 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents User7 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents User8 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents User9 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents txtBenutzerName As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
