Partial Class frmAdressen
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtOrt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPLZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLand As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPostfach As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtStrasse As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusatz2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtZusatz1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtVorname As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtHomepage As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmail4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmail3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmail2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmail1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTel4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTel4B As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTel3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTel3B As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTel2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTel2B As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTel1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTel1B As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
