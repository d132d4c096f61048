Partial Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form


    Friend WithEvents btnDetail As System.Windows.Forms.Button
    Friend WithEvents btnAdresse As System.Windows.Forms.Button
    Friend WithEvents cbEZ As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents cbOhneEZ As System.Windows.Forms.CheckBox
    Friend WithEvents lbProjektNr As System.Windows.Forms.Label
    Friend WithEvents lbProjekt As System.Windows.Forms.Label
    Friend WithEvents cbZuAb As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbProjekteCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteNummer As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneSprache As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneVorlage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtOrdner As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uneVonFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneBisFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblProjektKomm As System.Windows.Forms.Label
    Friend WithEvents lblProjekt2Komm As System.Windows.Forms.Label
    Friend WithEvents uneBetrag99 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbEZ99 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lbEZ As System.Windows.Forms.Label
    Friend WithEvents uneBetrag As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblReAdresse As System.Windows.Forms.Label
    Friend WithEvents lbAdressen As System.Windows.Forms.ListBox
    Friend WithEvents DsProjekte1 As IXRERA.dsProjekte
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents cbFix As System.Windows.Forms.CheckBox
    Friend WithEvents cbDirektDoc As System.Windows.Forms.CheckBox
    Friend WithEvents btnAnhang As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnAnhangNeu As System.Windows.Forms.Button
    Friend WithEvents cbERechnung As System.Windows.Forms.CheckBox
    Friend WithEvents btnEmail As System.Windows.Forms.Button
    Friend WithEvents lblAnhangJa As System.Windows.Forms.Label
    Friend WithEvents btnVorlageBearbeiten As System.Windows.Forms.Button
End Class
