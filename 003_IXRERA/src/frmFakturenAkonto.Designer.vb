Partial Class frmFakturenAkonto
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblProNummer As System.Windows.Forms.Label
    Friend WithEvents lblProCode As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents lblKommentar As System.Windows.Forms.Label
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblWaehrung As System.Windows.Forms.Label
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents DsProjekte1 As IXRERA.dsProjekte
    Friend WithEvents cbAkontoInRapport As System.Windows.Forms.CheckBox
    Friend WithEvents btnFakBea As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblAnzFW As System.Windows.Forms.Label
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uneFakNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneRapNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtKommRech As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbProjekteNummer As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbMitarbeiter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbLeistungsCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneAnzahlFW As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmbWaehrung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblFW As System.Windows.Forms.Label
    Friend WithEvents dtpFakDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cbWordBearbeiten As System.Windows.Forms.CheckBox
    Friend WithEvents txtKommentar As System.Windows.Forms.RichTextBox
    Friend WithEvents btnWahl As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSaveFunk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uneFakNrKreisBis As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneFakNrKreisVon As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFakturenAkonto))
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblProNummer = New System.Windows.Forms.Label
        Me.DsProjekte1 = New IXRERA.dsProjekte
        Me.lblProCode = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblKurzz = New System.Windows.Forms.Label
        Me.lblKommentar = New System.Windows.Forms.Label
        Me.lblAnzahl = New System.Windows.Forms.Label
        Me.lblRapZusatz = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblWaehrung = New System.Windows.Forms.Label
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand
        Me.cbAkontoInRapport = New System.Windows.Forms.CheckBox
        Me.btnFakBea = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblAnzFW = New System.Windows.Forms.Label
        Me.btnClose = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.uneFakNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.uneRapNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtKommRech = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.cmbProjekteNummer = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbMitarbeiter = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cmbLeistungsCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.uneAnzahlFW = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cmbWaehrung = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.lblFW = New System.Windows.Forms.Label
        Me.dtpFakDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.cbWordBearbeiten = New System.Windows.Forms.CheckBox
        Me.txtKommentar = New System.Windows.Forms.RichTextBox
        Me.btnWahl = New Infragistics.Win.Misc.UltraButton
        Me.btnSaveFunk = New Infragistics.Win.Misc.UltraButton
        Me.uneFakNrKreisBis = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.uneFakNrKreisVon = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneRapNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKommRech, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLeistungsCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahlFW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFakDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFakNrKreisBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFakNrKreisVon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 20)
        Me.Label7.TabIndex = 240
        Me.Label7.Text = "Faktura-Datum"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 20)
        Me.Label6.TabIndex = 239
        Me.Label6.Text = "Faktura-Nr."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProNummer
        '
        Me.lblProNummer.Location = New System.Drawing.Point(504, 114)
        Me.lblProNummer.Name = "lblProNummer"
        Me.lblProNummer.Size = New System.Drawing.Size(72, 20)
        Me.lblProNummer.TabIndex = 244
        Me.lblProNummer.Text = "Projekt-Nr."
        Me.lblProNummer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsProjekte1
        '
        Me.DsProjekte1.DataSetName = "dsProjekte"
        Me.DsProjekte1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsProjekte1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'lblProCode
        '
        Me.lblProCode.Location = New System.Drawing.Point(8, 113)
        Me.lblProCode.Name = "lblProCode"
        Me.lblProCode.Size = New System.Drawing.Size(72, 20)
        Me.lblProCode.TabIndex = 243
        Me.lblProCode.Text = "Projekt"
        Me.lblProCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 138)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 20)
        Me.Label3.TabIndex = 256
        Me.Label3.Text = "Rapport-Nr."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 163)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(72, 20)
        Me.lblKurzz.TabIndex = 255
        Me.lblKurzz.Text = "Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKommentar
        '
        Me.lblKommentar.Location = New System.Drawing.Point(8, 291)
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Size = New System.Drawing.Size(112, 20)
        Me.lblKommentar.TabIndex = 254
        Me.lblKommentar.Text = "Kommentar Leistung"
        Me.lblKommentar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnzahl
        '
        Me.lblAnzahl.AutoSize = True
        Me.lblAnzahl.Location = New System.Drawing.Point(8, 267)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(39, 13)
        Me.lblAnzahl.TabIndex = 253
        Me.lblAnzahl.Text = "Anzahl"
        Me.lblAnzahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(8, 238)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(88, 20)
        Me.lblRapZusatz.TabIndex = 252
        Me.lblRapZusatz.Text = "Rapportjahr"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 213)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 20)
        Me.Label5.TabIndex = 251
        Me.Label5.Text = "Leistungscode"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWaehrung
        '
        Me.lblWaehrung.AutoSize = True
        Me.lblWaehrung.Location = New System.Drawing.Point(207, 267)
        Me.lblWaehrung.Name = "lblWaehrung"
        Me.lblWaehrung.Size = New System.Drawing.Size(19, 13)
        Me.lblWaehrung.TabIndex = 257
        Me.lblWaehrung.Text = "Fr."
        Me.lblWaehrung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.DeleteCommand = Me.SqlDeleteCommand1
        Me.SqlDataAdapter1.InsertCommand = Me.SqlInsertCommand1
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand1
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mProjekte", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ProjekteId", "ProjekteId"), New System.Data.Common.DataColumnMapping("FirmaId", "FirmaId"), New System.Data.Common.DataColumnMapping("ProjekteCode", "ProjekteCode"), New System.Data.Common.DataColumnMapping("ProjekteNummer", "ProjekteNummer")})})
        Me.SqlDataAdapter1.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = resources.GetString("SqlDeleteCommand1.CommandText")
        Me.SqlDeleteCommand1.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = "workstation id=ws01.example;packet size=4096;user id=siemi;data source=dbserver.example;persist security info=False;initial catalog=SIEMI_Demo"
        Me.SqlConnection1.FireInfoMessageEventOnUserErrors = False
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = resources.GetString("SqlInsertCommand1.CommandText")
        Me.SqlInsertCommand1.Connection = Me.SqlConnection1
        Me.SqlInsertCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer")})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT ProjekteId, FirmaId, ProjekteCode, ProjekteNummer FROM mProjekte"
        Me.SqlSelectCommand1.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = resources.GetString("SqlUpdateCommand1.CommandText")
        Me.SqlUpdateCommand1.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@ProjekteId", System.Data.SqlDbType.Int, 4, "ProjekteId")})
        '
        'cbAkontoInRapport
        '
        Me.cbAkontoInRapport.AutoSize = True
        Me.cbAkontoInRapport.Checked = True
        Me.cbAkontoInRapport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAkontoInRapport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAkontoInRapport.Location = New System.Drawing.Point(241, 140)
        Me.cbAkontoInRapport.Name = "cbAkontoInRapport"
        Me.cbAkontoInRapport.Size = New System.Drawing.Size(195, 17)
        Me.cbAkontoInRapport.TabIndex = 6
        Me.cbAkontoInRapport.Text = "Akontozahlung in Rapport schreiben"
        '
        'btnFakBea
        '
        Me.btnFakBea.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFakBea.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFakBea.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFakBea.Image = CType(resources.GetObject("btnFakBea.Image"), System.Drawing.Image)
        Me.btnFakBea.Location = New System.Drawing.Point(292, 8)
        Me.btnFakBea.Name = "btnFakBea"
        Me.btnFakBea.Size = New System.Drawing.Size(25, 25)
        Me.btnFakBea.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.btnFakBea, "Fakturen bearbeiten")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 20)
        Me.Label8.TabIndex = 262
        Me.Label8.Text = "Kommentar Rechnung"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnzFW
        '
        Me.lblAnzFW.AutoSize = True
        Me.lblAnzFW.Location = New System.Drawing.Point(238, 267)
        Me.lblAnzFW.Name = "lblAnzFW"
        Me.lblAnzFW.Size = New System.Drawing.Size(59, 13)
        Me.lblAnzFW.TabIndex = 264
        Me.lblAnzFW.Text = "Anzahl FW"
        Me.lblAnzFW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(209, 9)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(128, 9)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'uneFakNr
        '
        Me.uneFakNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFakNr.Location = New System.Drawing.Point(128, 41)
        Me.uneFakNr.MaskInput = "{LOC}nnnnnnnn"
        Me.uneFakNr.MaxValue = 99999999
        Me.uneFakNr.MinValue = 1
        Me.uneFakNr.Name = "uneFakNr"
        Me.uneFakNr.NullText = "0"
        Me.uneFakNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneFakNr.Size = New System.Drawing.Size(92, 19)
        Me.uneFakNr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.uneFakNr.TabIndex = 0
        Me.uneFakNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.uneFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneRapNr
        '
        Me.uneRapNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneRapNr.Location = New System.Drawing.Point(128, 139)
        Me.uneRapNr.MaskInput = "{LOC}nnnnnn"
        Me.uneRapNr.MaxValue = 999999
        Me.uneRapNr.MinValue = 1
        Me.uneRapNr.Name = "uneRapNr"
        Me.uneRapNr.NullText = "0"
        Me.uneRapNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneRapNr.Size = New System.Drawing.Size(92, 19)
        Me.uneRapNr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.uneRapNr.TabIndex = 5
        Me.uneRapNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.uneRapNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtKommRech
        '
        Me.txtKommRech.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtKommRech.Location = New System.Drawing.Point(128, 89)
        Me.txtKommRech.MaxLength = 200
        Me.txtKommRech.Name = "txtKommRech"
        Me.txtKommRech.Size = New System.Drawing.Size(568, 19)
        Me.txtKommRech.TabIndex = 2
        '
        'cmbProjekteNummer
        '
        Me.cmbProjekteNummer.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteNummer.DataMember = "mProjekte"
        Me.cmbProjekteNummer.DataSource = Me.DsProjekte1
        Me.cmbProjekteNummer.DisplayMember = "ProjekteNummer"
        Me.cmbProjekteNummer.HasMRUList = True
        Me.cmbProjekteNummer.LimitToList = True
        Me.cmbProjekteNummer.Location = New System.Drawing.Point(576, 114)
        Me.cmbProjekteNummer.MaxLength = 50
        Me.cmbProjekteNummer.Name = "cmbProjekteNummer"
        Me.cmbProjekteNummer.Size = New System.Drawing.Size(120, 19)
        Me.cmbProjekteNummer.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteNummer.TabIndex = 4
        Me.cmbProjekteNummer.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbProjekteNummer.ValueMember = "ProjekteId"
        '
        'cmbProjekteCode
        '
        Me.cmbProjekteCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteCode.DataMember = "mProjekte"
        Me.cmbProjekteCode.DataSource = Me.DsProjekte1
        Me.cmbProjekteCode.DisplayMember = "ProjekteCode"
        Me.cmbProjekteCode.HasMRUList = True
        Me.cmbProjekteCode.LimitToList = True
        Me.cmbProjekteCode.Location = New System.Drawing.Point(128, 114)
        Me.cmbProjekteCode.MaxLength = 50
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.Nullable = False
        Me.cmbProjekteCode.Size = New System.Drawing.Size(370, 19)
        Me.cmbProjekteCode.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteCode.TabIndex = 3
        Me.cmbProjekteCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbProjekteCode.ValueMember = "ProjekteId"
        '
        'cmbMitarbeiter
        '
        Me.cmbMitarbeiter.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbMitarbeiter.HasMRUList = True
        Me.cmbMitarbeiter.LimitToList = True
        Me.cmbMitarbeiter.Location = New System.Drawing.Point(128, 164)
        Me.cmbMitarbeiter.MaxLength = 6
        Me.cmbMitarbeiter.Name = "cmbMitarbeiter"
        Me.cmbMitarbeiter.Nullable = False
        Me.cmbMitarbeiter.Size = New System.Drawing.Size(92, 19)
        Me.cmbMitarbeiter.TabIndex = 7
        Me.cmbMitarbeiter.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtRapZusatz.Location = New System.Drawing.Point(128, 239)
        Me.txtRapZusatz.MaxLength = 4
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(45, 19)
        Me.txtRapZusatz.TabIndex = 11
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Me.dtpBisDat.Location = New System.Drawing.Point(290, 189)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 9
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Me.dtpVonDat.Location = New System.Drawing.Point(128, 189)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 8
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(238, 188)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 20)
        Me.Label11.TabIndex = 278
        Me.Label11.Text = "bis"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 188)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 20)
        Me.Label10.TabIndex = 277
        Me.Label10.Text = "Zeitbereich"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLeistungsCode
        '
        Me.cmbLeistungsCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbLeistungsCode.HasMRUList = True
        Me.cmbLeistungsCode.LimitToList = True
        Me.cmbLeistungsCode.Location = New System.Drawing.Point(128, 214)
        Me.cmbLeistungsCode.MaxLength = 50
        Me.cmbLeistungsCode.Name = "cmbLeistungsCode"
        Me.cmbLeistungsCode.Nullable = False
        Me.cmbLeistungsCode.Size = New System.Drawing.Size(254, 19)
        Me.cmbLeistungsCode.TabIndex = 10
        Me.cmbLeistungsCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneAnzahlFW
        '
        Me.uneAnzahlFW.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzahlFW.Location = New System.Drawing.Point(310, 264)
        Me.uneAnzahlFW.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneAnzahlFW.Name = "uneAnzahlFW"
        Me.uneAnzahlFW.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnzahlFW.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahlFW.Size = New System.Drawing.Size(72, 19)
        Me.uneAnzahlFW.TabIndex = 13
        Me.uneAnzahlFW.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneAnzahl
        '
        Me.uneAnzahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzahl.Location = New System.Drawing.Point(128, 264)
        Me.uneAnzahl.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.NullText = "0"
        Me.uneAnzahl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahl.Size = New System.Drawing.Size(72, 19)
        Me.uneAnzahl.TabIndex = 12
        Me.uneAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'cmbWaehrung
        '
        Me.cmbWaehrung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbWaehrung.LimitToList = True
        Me.cmbWaehrung.Location = New System.Drawing.Point(504, 264)
        Me.cmbWaehrung.MaxLength = 10
        Me.cmbWaehrung.Name = "cmbWaehrung"
        Me.cmbWaehrung.Size = New System.Drawing.Size(73, 19)
        Me.cmbWaehrung.TabIndex = 14
        '
        'lblFW
        '
        Me.lblFW.AutoSize = True
        Me.lblFW.Location = New System.Drawing.Point(404, 267)
        Me.lblFW.Name = "lblFW"
        Me.lblFW.Size = New System.Drawing.Size(51, 13)
        Me.lblFW.TabIndex = 283
        Me.lblFW.Text = "Währung"
        Me.lblFW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpFakDat
        '
        Me.dtpFakDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Me.dtpFakDat.Location = New System.Drawing.Point(128, 65)
        Me.dtpFakDat.Name = "dtpFakDat"
        Me.dtpFakDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpFakDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpFakDat.TabIndex = 1
        Me.dtpFakDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbWordBearbeiten
        '
        Me.cbWordBearbeiten.AutoSize = True
        Me.cbWordBearbeiten.Checked = True
        Me.cbWordBearbeiten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbWordBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbWordBearbeiten.Location = New System.Drawing.Point(326, 12)
        Me.cbWordBearbeiten.Name = "cbWordBearbeiten"
        Me.cbWordBearbeiten.Size = New System.Drawing.Size(281, 17)
        Me.cbWordBearbeiten.TabIndex = 19
        Me.cbWordBearbeiten.Text = "nach der Fakturierung die Fakturabearbeitung aufrufen"
        '
        'txtKommentar
        '
        Me.txtKommentar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKommentar.Location = New System.Drawing.Point(128, 291)
        Me.txtKommentar.MaxLength = 3000
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(568, 96)
        Me.txtKommentar.TabIndex = 15
        Me.txtKommentar.Text = ""
        '
        'btnWahl
        '
        Me.btnWahl.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.btnWahl.Location = New System.Drawing.Point(621, 38)
        Me.btnWahl.Name = "btnWahl"
        Me.btnWahl.Size = New System.Drawing.Size(75, 23)
        Me.btnWahl.TabIndex = 22
        Me.btnWahl.Text = "&Wählen"
        Me.btnWahl.UseAppStyling = False
        Me.btnWahl.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSaveFunk
        '
        Me.btnSaveFunk.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button
        Me.btnSaveFunk.Location = New System.Drawing.Point(702, 38)
        Me.btnSaveFunk.Name = "btnSaveFunk"
        Me.btnSaveFunk.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveFunk.TabIndex = 23
        Me.btnSaveFunk.Text = "&Speichern"
        Me.btnSaveFunk.UseAppStyling = False
        Me.btnSaveFunk.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'uneFakNrKreisBis
        '
        Me.uneFakNrKreisBis.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFakNrKreisBis.Location = New System.Drawing.Point(526, 40)
        Me.uneFakNrKreisBis.MaskInput = "{LOC}nnnnnnnn"
        Me.uneFakNrKreisBis.MaxValue = 99999999
        Me.uneFakNrKreisBis.Name = "uneFakNrKreisBis"
        Me.uneFakNrKreisBis.NullText = "0"
        Me.uneFakNrKreisBis.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneFakNrKreisBis.Size = New System.Drawing.Size(81, 19)
        Me.uneFakNrKreisBis.TabIndex = 21
        Me.uneFakNrKreisBis.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneFakNrKreisVon
        '
        Me.uneFakNrKreisVon.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFakNrKreisVon.Location = New System.Drawing.Point(409, 41)
        Me.uneFakNrKreisVon.MaskInput = "{LOC}nnnnnnnn"
        Me.uneFakNrKreisVon.MaxValue = 99999999
        Me.uneFakNrKreisVon.Name = "uneFakNrKreisVon"
        Me.uneFakNrKreisVon.NullText = "0"
        Me.uneFakNrKreisVon.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneFakNrKreisVon.Size = New System.Drawing.Size(81, 19)
        Me.uneFakNrKreisVon.TabIndex = 20
        Me.uneFakNrKreisVon.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(496, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 20)
        Me.Label1.TabIndex = 290
        Me.Label1.Text = "bis"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(323, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 289
        Me.Label2.Text = "Nummernkreis"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmFakturenAkonto
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(784, 411)
        Me.Controls.Add(Me.btnWahl)
        Me.Controls.Add(Me.btnSaveFunk)
        Me.Controls.Add(Me.uneFakNrKreisBis)
        Me.Controls.Add(Me.uneFakNrKreisVon)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKommentar)
        Me.Controls.Add(Me.cbWordBearbeiten)
        Me.Controls.Add(Me.dtpFakDat)
        Me.Controls.Add(Me.lblFW)
        Me.Controls.Add(Me.uneAnzahlFW)
        Me.Controls.Add(Me.uneAnzahl)
        Me.Controls.Add(Me.cmbWaehrung)
        Me.Controls.Add(Me.cmbLeistungsCode)
        Me.Controls.Add(Me.cmbMitarbeiter)
        Me.Controls.Add(Me.txtRapZusatz)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbProjekteNummer)
        Me.Controls.Add(Me.cmbProjekteCode)
        Me.Controls.Add(Me.txtKommRech)
        Me.Controls.Add(Me.uneRapNr)
        Me.Controls.Add(Me.uneFakNr)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbAkontoInRapport)
        Me.Controls.Add(Me.lblAnzFW)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnFakBea)
        Me.Controls.Add(Me.lblWaehrung)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblKurzz)
        Me.Controls.Add(Me.lblKommentar)
        Me.Controls.Add(Me.lblAnzahl)
        Me.Controls.Add(Me.lblRapZusatz)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblProNummer)
        Me.Controls.Add(Me.lblProCode)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 450)
        Me.Name = "frmFakturenAkonto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fakturen - Akontofakturen"
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneRapNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKommRech, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLeistungsCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahlFW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFakDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFakNrKreisBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFakNrKreisVon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
