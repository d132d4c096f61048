Partial Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFakturenBearbeiten))
        Me.lbProjektNr = New System.Windows.Forms.Label()
        Me.lbProjekt = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbMitKommentar = New System.Windows.Forms.CheckBox()
        Me.cbHonorarSpesen = New System.Windows.Forms.CheckBox()
        Me.cbMitLstProTag = New System.Windows.Forms.CheckBox()
        Me.cbReplace = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.lblProjekt2 = New System.Windows.Forms.Label()
        Me.cbOhneLst = New System.Windows.Forms.CheckBox()
        Me.cbMitNichtVerrLst = New System.Windows.Forms.CheckBox()
        Me.btnDetail = New System.Windows.Forms.Button()
        Me.btnAdresse = New System.Windows.Forms.Button()
        Me.cbEZ = New System.Windows.Forms.CheckBox()
        Me.cbOhneEZ = New System.Windows.Forms.CheckBox()
        Me.cbZuAb = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DsProjekte1 = New IXRERA.dsProjekte()
        Me.cmbProjekteNummer = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneSprache = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneVorlage = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnVorlageBearbeiten = New System.Windows.Forms.Button()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtOrdner = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uneVonFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneBisFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblProjektKomm = New System.Windows.Forms.Label()
        Me.lblProjekt2Komm = New System.Windows.Forms.Label()
        Me.uneBetrag99 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbEZ99 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lbEZ = New System.Windows.Forms.Label()
        Me.uneBetrag = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblReAdresse = New System.Windows.Forms.Label()
        Me.lbAdressen = New System.Windows.Forms.ListBox()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.cbFix = New System.Windows.Forms.CheckBox()
        Me.cbDirektDoc = New System.Windows.Forms.CheckBox()
        Me.btnAnhang = New System.Windows.Forms.Button()
        Me.btnAnhangNeu = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnEmail = New System.Windows.Forms.Button()
        Me.cbERechnung = New System.Windows.Forms.CheckBox()
        Me.lblAnhangJa = New System.Windows.Forms.Label()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSprache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneVorlage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneVonFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBisFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBetrag99, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBetrag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbProjektNr
        '
        Me.lbProjektNr.Location = New System.Drawing.Point(511, 40)
        Me.lbProjektNr.Name = "lbProjektNr"
        Me.lbProjektNr.Size = New System.Drawing.Size(88, 20)
        Me.lbProjektNr.TabIndex = 137
        Me.lbProjektNr.Text = "Projekt-Nr."
        Me.lbProjektNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbProjekt
        '
        Me.lbProjekt.Location = New System.Drawing.Point(8, 40)
        Me.lbProjekt.Name = "lbProjekt"
        Me.lbProjekt.Size = New System.Drawing.Size(72, 20)
        Me.lbProjekt.TabIndex = 134
        Me.lbProjekt.Text = "Projekt"
        Me.lbProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 20)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "von Faktura"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 20)
        Me.Label4.TabIndex = 142
        Me.Label4.Text = "bis Faktura"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 20)
        Me.Label5.TabIndex = 144
        Me.Label5.Text = "Sprache"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 166)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 20)
        Me.Label6.TabIndex = 146
        Me.Label6.Text = "Vorlage"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbMitKommentar
        '
        Me.cbMitKommentar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitKommentar.Location = New System.Drawing.Point(136, 214)
        Me.cbMitKommentar.Name = "cbMitKommentar"
        Me.cbMitKommentar.Size = New System.Drawing.Size(232, 20)
        Me.cbMitKommentar.TabIndex = 8
        Me.cbMitKommentar.Text = "mit Kommentar"
        '
        'cbHonorarSpesen
        '
        Me.cbHonorarSpesen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbHonorarSpesen.Location = New System.Drawing.Point(136, 234)
        Me.cbHonorarSpesen.Name = "cbHonorarSpesen"
        Me.cbHonorarSpesen.Size = New System.Drawing.Size(240, 20)
        Me.cbHonorarSpesen.TabIndex = 9
        Me.cbHonorarSpesen.Text = "Honorar und Spesen zusammen"
        '
        'cbMitLstProTag
        '
        Me.cbMitLstProTag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitLstProTag.Location = New System.Drawing.Point(136, 254)
        Me.cbMitLstProTag.Name = "cbMitLstProTag"
        Me.cbMitLstProTag.Size = New System.Drawing.Size(232, 20)
        Me.cbMitLstProTag.TabIndex = 10
        Me.cbMitLstProTag.Text = "mit Leistungen pro Tag"
        '
        'cbReplace
        '
        Me.cbReplace.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbReplace.Location = New System.Drawing.Point(136, 194)
        Me.cbReplace.Name = "cbReplace"
        Me.cbReplace.Size = New System.Drawing.Size(280, 20)
        Me.cbReplace.TabIndex = 7
        Me.cbReplace.Text = "Rechnungsdokument (Worddatei) überschreiben"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 527)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 20)
        Me.Label7.TabIndex = 169
        Me.Label7.Text = "Verzeichnis Dokumente"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjekt
        '
        Me.lblProjekt.AutoSize = True
        Me.lblProjekt.Location = New System.Drawing.Point(246, 68)
        Me.lblProjekt.Margin = New System.Windows.Forms.Padding(0)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(40, 13)
        Me.lblProjekt.TabIndex = 172
        Me.lblProjekt.Text = "Projekt"
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjekt2
        '
        Me.lblProjekt2.AutoSize = True
        Me.lblProjekt2.Location = New System.Drawing.Point(246, 106)
        Me.lblProjekt2.Name = "lblProjekt2"
        Me.lblProjekt2.Size = New System.Drawing.Size(40, 13)
        Me.lblProjekt2.TabIndex = 173
        Me.lblProjekt2.Text = "Projekt"
        Me.lblProjekt2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbOhneLst
        '
        Me.cbOhneLst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOhneLst.Location = New System.Drawing.Point(136, 314)
        Me.cbOhneLst.Name = "cbOhneLst"
        Me.cbOhneLst.Size = New System.Drawing.Size(232, 20)
        Me.cbOhneLst.TabIndex = 13
        Me.cbOhneLst.Text = "nur Totale ausweisen"
        '
        'cbMitNichtVerrLst
        '
        Me.cbMitNichtVerrLst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitNichtVerrLst.Location = New System.Drawing.Point(136, 294)
        Me.cbMitNichtVerrLst.Name = "cbMitNichtVerrLst"
        Me.cbMitNichtVerrLst.Size = New System.Drawing.Size(256, 20)
        Me.cbMitNichtVerrLst.TabIndex = 12
        Me.cbMitNichtVerrLst.Text = "nicht verrechenbare Leistungen ausweisen"
        '
        'btnDetail
        '
        Me.btnDetail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDetail.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDetail.Image = CType(resources.GetObject("btnDetail.Image"), System.Drawing.Image)
        Me.btnDetail.Location = New System.Drawing.Point(298, 6)
        Me.btnDetail.Name = "btnDetail"
        Me.btnDetail.Size = New System.Drawing.Size(25, 25)
        Me.btnDetail.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.btnDetail, "Detail zur Faktura")
        '
        'btnAdresse
        '
        Me.btnAdresse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdresse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdresse.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdresse.Image = CType(resources.GetObject("btnAdresse.Image"), System.Drawing.Image)
        Me.btnAdresse.Location = New System.Drawing.Point(328, 5)
        Me.btnAdresse.Name = "btnAdresse"
        Me.btnAdresse.Size = New System.Drawing.Size(25, 25)
        Me.btnAdresse.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.btnAdresse, "Adresse bearbeiten")
        '
        'cbEZ
        '
        Me.cbEZ.AutoSize = True
        Me.cbEZ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEZ.Location = New System.Drawing.Point(136, 407)
        Me.cbEZ.Name = "cbEZ"
        Me.cbEZ.Size = New System.Drawing.Size(12, 11)
        Me.cbEZ.TabIndex = 17
        '
        'cbOhneEZ
        '
        Me.cbOhneEZ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOhneEZ.Location = New System.Drawing.Point(136, 424)
        Me.cbOhneEZ.Name = "cbOhneEZ"
        Me.cbOhneEZ.Size = New System.Drawing.Size(232, 20)
        Me.cbOhneEZ.TabIndex = 19
        Me.cbOhneEZ.Text = "ohne Einzahlungsschein(e) drucken"
        '
        'cbZuAb
        '
        Me.cbZuAb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbZuAb.Location = New System.Drawing.Point(136, 274)
        Me.cbZuAb.Name = "cbZuAb"
        Me.cbZuAb.Size = New System.Drawing.Size(232, 20)
        Me.cbZuAb.TabIndex = 11
        Me.cbZuAb.Text = "Zu- / Abschläge ausweisen"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 502)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.TabIndex = 239
        Me.Label2.Text = "Drucker EZ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(217, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 31
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(136, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbProjekteCode
        '
        Me.cmbProjekteCode.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbProjekteCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteCode.DataMember = "mProjekte"
        Me.cmbProjekteCode.DataSource = Me.DsProjekte1
        Me.cmbProjekteCode.DisplayMember = "ProjekteCode"
        Me.cmbProjekteCode.HasMRUList = True
        Me.cmbProjekteCode.Location = New System.Drawing.Point(136, 41)
        Me.cmbProjekteCode.MaxLength = 50
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.NullText = " "
        Me.cmbProjekteCode.Size = New System.Drawing.Size(370, 19)
        Me.cmbProjekteCode.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteCode.TabIndex = 0
        Me.cmbProjekteCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbProjekteCode.ValueMember = "ProjekteId"
        '
        'DsProjekte1
        '
        Me.DsProjekte1.DataSetName = "dsProjekte"
        Me.DsProjekte1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsProjekte1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'cmbProjekteNummer
        '
        Me.cmbProjekteNummer.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbProjekteNummer.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteNummer.DataMember = "mProjekte"
        Me.cmbProjekteNummer.DataSource = Me.DsProjekte1
        Me.cmbProjekteNummer.DisplayMember = "ProjekteNummer"
        Me.cmbProjekteNummer.HasMRUList = True
        Me.cmbProjekteNummer.Location = New System.Drawing.Point(584, 41)
        Me.cmbProjekteNummer.MaxLength = 50
        Me.cmbProjekteNummer.Name = "cmbProjekteNummer"
        Me.cmbProjekteNummer.Size = New System.Drawing.Size(120, 19)
        Me.cmbProjekteNummer.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteNummer.TabIndex = 1
        Me.cmbProjekteNummer.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbProjekteNummer.ValueMember = "ProjekteId"
        '
        'uneSprache
        '
        Me.uneSprache.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneSprache.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uneSprache.DisplayMember = ""
        Me.uneSprache.HasMRUList = True
        Me.uneSprache.LimitToList = True
        Me.uneSprache.Location = New System.Drawing.Point(136, 141)
        Me.uneSprache.MaxLength = 50
        Me.uneSprache.Name = "uneSprache"
        Me.uneSprache.Nullable = False
        Me.uneSprache.Size = New System.Drawing.Size(104, 19)
        Me.uneSprache.TabIndex = 4
        Me.uneSprache.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.uneSprache.ValueMember = ""
        '
        'uneVorlage
        '
        Me.uneVorlage.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneVorlage.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uneVorlage.DisplayMember = ""
        Me.uneVorlage.Location = New System.Drawing.Point(136, 166)
        Me.uneVorlage.MaxLength = 50
        Me.uneVorlage.Name = "uneVorlage"
        Me.uneVorlage.Size = New System.Drawing.Size(254, 19)
        Me.uneVorlage.TabIndex = 5
        Me.uneVorlage.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.uneVorlage.ValueMember = ""
        '
        'btnVorlageBearbeiten
        '
        Me.btnVorlageBearbeiten.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnVorlageBearbeiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVorlageBearbeiten.ForeColor = System.Drawing.SystemColors.Control
        Me.btnVorlageBearbeiten.Image = CType(resources.GetObject("btnVorlageBearbeiten.Image"), System.Drawing.Image)
        Me.btnVorlageBearbeiten.Location = New System.Drawing.Point(396, 162)
        Me.btnVorlageBearbeiten.Name = "btnVorlageBearbeiten"
        Me.btnVorlageBearbeiten.Size = New System.Drawing.Size(24, 24)
        Me.btnVorlageBearbeiten.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnVorlageBearbeiten, "Vorlage bearbeiten")
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(136, 503)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(568, 19)
        Me.ComboInstalledPrinters.TabIndex = 24
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtOrdner
        '
        Me.txtOrdner.BorderStyle = Infragistics.Win.UIElementBorderStyle.Underline
        Me.txtOrdner.Enabled = False
        Me.txtOrdner.Location = New System.Drawing.Point(136, 528)
        Me.txtOrdner.MaxLength = 200
        Me.txtOrdner.Name = "txtOrdner"
        Me.txtOrdner.Size = New System.Drawing.Size(568, 19)
        Me.txtOrdner.TabIndex = 25
        '
        'uneVonFakNr
        '
        Me.uneVonFakNr.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneVonFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uneVonFakNr.LimitToList = True
        Me.uneVonFakNr.Location = New System.Drawing.Point(136, 65)
        Me.uneVonFakNr.MaxLength = 30
        Me.uneVonFakNr.Name = "uneVonFakNr"
        Me.uneVonFakNr.Size = New System.Drawing.Size(104, 19)
        Me.uneVonFakNr.TabIndex = 2
        Me.uneVonFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneBisFakNr
        '
        Me.uneBisFakNr.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneBisFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uneBisFakNr.LimitToList = True
        Me.uneBisFakNr.Location = New System.Drawing.Point(136, 103)
        Me.uneBisFakNr.MaxLength = 30
        Me.uneBisFakNr.Name = "uneBisFakNr"
        Me.uneBisFakNr.Size = New System.Drawing.Size(104, 19)
        Me.uneBisFakNr.TabIndex = 3
        Me.uneBisFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblProjektKomm
        '
        Me.lblProjektKomm.AutoSize = True
        Me.lblProjektKomm.Location = New System.Drawing.Point(246, 83)
        Me.lblProjektKomm.Name = "lblProjektKomm"
        Me.lblProjektKomm.Size = New System.Drawing.Size(60, 13)
        Me.lblProjektKomm.TabIndex = 240
        Me.lblProjektKomm.Text = "Kommentar"
        Me.lblProjektKomm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjekt2Komm
        '
        Me.lblProjekt2Komm.AutoSize = True
        Me.lblProjekt2Komm.Location = New System.Drawing.Point(246, 121)
        Me.lblProjekt2Komm.Name = "lblProjekt2Komm"
        Me.lblProjekt2Komm.Size = New System.Drawing.Size(60, 13)
        Me.lblProjekt2Komm.TabIndex = 241
        Me.lblProjekt2Komm.Text = "Kommentar"
        Me.lblProjekt2Komm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneBetrag99
        '
        Me.uneBetrag99.BorderStyle = Infragistics.Win.UIElementBorderStyle.Underline
        Me.uneBetrag99.Location = New System.Drawing.Point(566, 479)
        Me.uneBetrag99.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.uneBetrag99.Name = "uneBetrag99"
        Me.uneBetrag99.NullText = "0"
        Me.uneBetrag99.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneBetrag99.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneBetrag99.Size = New System.Drawing.Size(102, 19)
        Me.uneBetrag99.TabIndex = 22
        Me.uneBetrag99.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(133, 384)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(185, 20)
        Me.Label8.TabIndex = 248
        Me.Label8.Text = "Einzahlungsschein(e)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbEZ99
        '
        Me.lbEZ99.Location = New System.Drawing.Point(447, 477)
        Me.lbEZ99.Name = "lbEZ99"
        Me.lbEZ99.Size = New System.Drawing.Size(103, 20)
        Me.lbEZ99.TabIndex = 249
        Me.lbEZ99.Text = "letzter Betrag Fr."
        Me.lbEZ99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(133, 477)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 20)
        Me.Label9.TabIndex = 250
        Me.Label9.Text = "Anzahl"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnzahl
        '
        Me.uneAnzahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Underline
        Me.uneAnzahl.Location = New System.Drawing.Point(192, 478)
        Me.uneAnzahl.MaskInput = "{LOC}nnn"
        Me.uneAnzahl.MaxValue = 20
        Me.uneAnzahl.MinValue = 1
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.NullText = "0"
        Me.uneAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahl.Size = New System.Drawing.Size(48, 19)
        Me.uneAnzahl.TabIndex = 20
        Me.uneAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'lbEZ
        '
        Me.lbEZ.Location = New System.Drawing.Point(259, 478)
        Me.lbEZ.Name = "lbEZ"
        Me.lbEZ.Size = New System.Drawing.Size(59, 20)
        Me.lbEZ.TabIndex = 252
        Me.lbEZ.Text = "à Fr."
        Me.lbEZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneBetrag
        '
        Me.uneBetrag.BorderStyle = Infragistics.Win.UIElementBorderStyle.Underline
        Me.uneBetrag.Enabled = False
        Me.uneBetrag.Location = New System.Drawing.Point(324, 479)
        Me.uneBetrag.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.uneBetrag.Name = "uneBetrag"
        Me.uneBetrag.NullText = "0"
        Me.uneBetrag.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneBetrag.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneBetrag.Size = New System.Drawing.Size(92, 19)
        Me.uneBetrag.TabIndex = 21
        Me.uneBetrag.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'cbDirekt
        '
        Me.cbDirekt.AutoSize = True
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(154, 404)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(279, 17)
        Me.cbDirekt.TabIndex = 18
        Me.cbDirekt.Text = "nur Einzahlungsschein(e) drucken / direkt auf &Drucker"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 196)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 20)
        Me.Label1.TabIndex = 253
        Me.Label1.Text = "Optionen"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(447, 196)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(211, 20)
        Me.Label10.TabIndex = 254
        Me.Label10.Text = "Adresse für Faktura wählen"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblReAdresse
        '
        Me.lblReAdresse.AutoSize = True
        Me.lblReAdresse.Location = New System.Drawing.Point(447, 296)
        Me.lblReAdresse.Name = "lblReAdresse"
        Me.lblReAdresse.Size = New System.Drawing.Size(45, 13)
        Me.lblReAdresse.TabIndex = 255
        Me.lblReAdresse.Text = "Adresse"
        Me.lblReAdresse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbAdressen
        '
        Me.lbAdressen.FormattingEnabled = True
        Me.lbAdressen.Location = New System.Drawing.Point(450, 219)
        Me.lbAdressen.Name = "lbAdressen"
        Me.lbAdressen.Size = New System.Drawing.Size(254, 69)
        Me.lbAdressen.TabIndex = 258
        '
        'SqlConnection1
        '
        Me.SqlConnection1.FireInfoMessageEventOnUserErrors = False
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT        ProjekteId, ProjekteCode, ProjekteNummer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "FROM            mProjekte"
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = resources.GetString("SqlUpdateCommand1.CommandText")
        Me.SqlUpdateCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 0, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 0, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@IsNull_ProjekteNummer", System.Data.SqlDbType.Int, 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, True, Nothing, "", "", ""), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@ProjekteId", System.Data.SqlDbType.Int, 4, "ProjekteId")})
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = resources.GetString("SqlDeleteCommand1.CommandText")
        Me.SqlDeleteCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@IsNull_ProjekteNummer", System.Data.SqlDbType.Int, 0, System.Data.ParameterDirection.Input, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, True, Nothing, "", "", ""), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.DeleteCommand = Me.SqlDeleteCommand1
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand1
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mProjekte", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ProjekteId", "ProjekteId"), New System.Data.Common.DataColumnMapping("ProjekteCode", "ProjekteCode"), New System.Data.Common.DataColumnMapping("ProjekteNummer", "ProjekteNummer")})})
        Me.SqlDataAdapter1.UpdateCommand = Me.SqlUpdateCommand1
        '
        'cbFix
        '
        Me.cbFix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbFix.Location = New System.Drawing.Point(674, 476)
        Me.cbFix.Name = "cbFix"
        Me.cbFix.Size = New System.Drawing.Size(39, 24)
        Me.cbFix.TabIndex = 23
        Me.cbFix.Text = "fix"
        '
        'cbDirektDoc
        '
        Me.cbDirektDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirektDoc.Location = New System.Drawing.Point(136, 334)
        Me.cbDirektDoc.Name = "cbDirektDoc"
        Me.cbDirektDoc.Size = New System.Drawing.Size(232, 20)
        Me.cbDirektDoc.TabIndex = 14
        Me.cbDirektDoc.Text = "Rechnungsdokument direkt auf Drucker"
        '
        'btnAnhang
        '
        Me.btnAnhang.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnhang.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnhang.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnhang.Image = CType(resources.GetObject("btnAnhang.Image"), System.Drawing.Image)
        Me.btnAnhang.Location = New System.Drawing.Point(358, 6)
        Me.btnAnhang.Name = "btnAnhang"
        Me.btnAnhang.Size = New System.Drawing.Size(25, 25)
        Me.btnAnhang.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.btnAnhang, "Anhang ansehen")
        '
        'btnAnhangNeu
        '
        Me.btnAnhangNeu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnhangNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnhangNeu.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnhangNeu.Image = CType(resources.GetObject("btnAnhangNeu.Image"), System.Drawing.Image)
        Me.btnAnhangNeu.Location = New System.Drawing.Point(388, 6)
        Me.btnAnhangNeu.Name = "btnAnhangNeu"
        Me.btnAnhangNeu.Size = New System.Drawing.Size(25, 25)
        Me.btnAnhangNeu.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.btnAnhangNeu, "Anhang einlesen")
        '
        'btnEmail
        '
        Me.btnEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmail.ForeColor = System.Drawing.SystemColors.Control
        Me.btnEmail.Image = CType(resources.GetObject("btnEmail.Image"), System.Drawing.Image)
        Me.btnEmail.Location = New System.Drawing.Point(396, 352)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(25, 25)
        Me.btnEmail.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.btnEmail, "E-Mail Rechnung und Einzahlungsschein")
        '
        'cbERechnung
        '
        Me.cbERechnung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbERechnung.Location = New System.Drawing.Point(136, 354)
        Me.cbERechnung.Name = "cbERechnung"
        Me.cbERechnung.Size = New System.Drawing.Size(232, 20)
        Me.cbERechnung.TabIndex = 15
        Me.cbERechnung.Text = "E-Dokument(e) vorbereiten"
        '
        'lblAnhangJa
        '
        Me.lblAnhangJa.Location = New System.Drawing.Point(420, 8)
        Me.lblAnhangJa.Name = "lblAnhangJa"
        Me.lblAnhangJa.Size = New System.Drawing.Size(284, 20)
        Me.lblAnhangJa.TabIndex = 36
        Me.lblAnhangJa.Text = "Anhang vorhanden"
        Me.lblAnhangJa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmFakturenBearbeiten
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(759, 559)
        Me.Controls.Add(Me.lblAnhangJa)
        Me.Controls.Add(Me.btnEmail)
        Me.Controls.Add(Me.cbERechnung)
        Me.Controls.Add(Me.btnAnhangNeu)
        Me.Controls.Add(Me.btnAnhang)
        Me.Controls.Add(Me.cbDirektDoc)
        Me.Controls.Add(Me.cbFix)
        Me.Controls.Add(Me.lbAdressen)
        Me.Controls.Add(Me.lblReAdresse)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.uneBetrag)
        Me.Controls.Add(Me.lbEZ)
        Me.Controls.Add(Me.uneAnzahl)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lbEZ99)
        Me.Controls.Add(Me.uneBetrag99)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblProjekt2Komm)
        Me.Controls.Add(Me.lblProjektKomm)
        Me.Controls.Add(Me.uneBisFakNr)
        Me.Controls.Add(Me.uneVonFakNr)
        Me.Controls.Add(Me.txtOrdner)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.btnVorlageBearbeiten)
        Me.Controls.Add(Me.uneVorlage)
        Me.Controls.Add(Me.uneSprache)
        Me.Controls.Add(Me.cmbProjekteNummer)
        Me.Controls.Add(Me.cmbProjekteCode)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbZuAb)
        Me.Controls.Add(Me.cbOhneEZ)
        Me.Controls.Add(Me.cbEZ)
        Me.Controls.Add(Me.btnAdresse)
        Me.Controls.Add(Me.btnDetail)
        Me.Controls.Add(Me.cbMitNichtVerrLst)
        Me.Controls.Add(Me.cbOhneLst)
        Me.Controls.Add(Me.lblProjekt2)
        Me.Controls.Add(Me.lblProjekt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbReplace)
        Me.Controls.Add(Me.cbMitLstProTag)
        Me.Controls.Add(Me.cbHonorarSpesen)
        Me.Controls.Add(Me.cbMitKommentar)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbProjektNr)
        Me.Controls.Add(Me.lbProjekt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(715, 565)
        Me.Name = "frmFakturenBearbeiten"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fakturen bearbeiten"
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSprache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneVorlage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneVonFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBisFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBetrag99, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBetrag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
