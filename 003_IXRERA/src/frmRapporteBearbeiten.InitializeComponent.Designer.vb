Partial Class frmRapporteBearbeiten
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRapporteBearbeiten))
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.lblProjektNr = New System.Windows.Forms.Label()
        Me.lblStdAnsatz = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblRapJahr = New System.Windows.Forms.Label()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.lblZeit = New System.Windows.Forms.Label()
        Me.lblKommentar = New System.Windows.Forms.Label()
        Me.lblEinheit = New System.Windows.Forms.Label()
        Me.lblFW = New System.Windows.Forms.Label()
        Me.lblFaktor = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblAnsVon = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmnuRapBe = New System.Windows.Forms.ContextMenu()
        Me.mnuZeitAusEin = New System.Windows.Forms.MenuItem()
        Me.mnuZeitStdMin = New System.Windows.Forms.MenuItem()
        Me.mnuFWAusEin = New System.Windows.Forms.MenuItem()
        Me.mnuProInfoAusEin = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuTabProNr = New System.Windows.Forms.MenuItem()
        Me.mnuTabAnsNr = New System.Windows.Forms.MenuItem()
        Me.mnuTabAnsBet = New System.Windows.Forms.MenuItem()
        Me.mnuTabLstBez = New System.Windows.Forms.MenuItem()
        Me.btnvonZeit = New System.Windows.Forms.Button()
        Me.btnBisZeit = New System.Windows.Forms.Button()
        Me.lblStd = New System.Windows.Forms.Label()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnTextKons = New System.Windows.Forms.Button()
        Me.btnProSuchen = New System.Windows.Forms.Button()
        Me.btnValidieren = New System.Windows.Forms.Button()
        Me.btnEinstellungen = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblProInfo = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton()
        Me.dtpRapDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmbProjekteNummer = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblBemerkungen = New System.Windows.Forms.Label()
        Me.cmbLeistungscode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbLeistungsbezeichnung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneAnsatzBetrag = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cmbAnsatzNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtRapJahr = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uneFaktorBetrag = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMinuten = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneStunden = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtZeitBis = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtZeitVon = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.uneAnzahlFW = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cmbWaehrung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblRapportArt = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtSaldo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uneProAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblProAnz = New System.Windows.Forms.Label()
        Me.uneRabatt = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblRabatt = New System.Windows.Forms.Label()
        Me.UltraSpellChecker = New Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker(Me.components)
        Me.txtKommentar = New System.Windows.Forms.RichTextBox()
        Me.Panel1.SuspendLayout()
        CType(Me.dtpRapDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLeistungscode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLeistungsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnsatzBetrag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAnsatzNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFaktorBetrag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMinuten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStunden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahlFW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.txtSaldo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneProAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneRabatt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraSpellChecker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(8, 39)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(72, 20)
        Me.lblDatum.TabIndex = 122
        Me.lblDatum.Text = "Datum"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjekt
        '
        Me.lblProjekt.Location = New System.Drawing.Point(8, 62)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(72, 20)
        Me.lblProjekt.TabIndex = 123
        Me.lblProjekt.Text = "Projekt"
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjektNr
        '
        Me.lblProjektNr.Location = New System.Drawing.Point(463, 62)
        Me.lblProjektNr.Name = "lblProjektNr"
        Me.lblProjektNr.Size = New System.Drawing.Size(88, 20)
        Me.lblProjektNr.TabIndex = 133
        Me.lblProjektNr.Text = "Projekt-Nr."
        Me.lblProjektNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStdAnsatz
        '
        Me.lblStdAnsatz.Location = New System.Drawing.Point(8, 154)
        Me.lblStdAnsatz.Name = "lblStdAnsatz"
        Me.lblStdAnsatz.Size = New System.Drawing.Size(88, 20)
        Me.lblStdAnsatz.TabIndex = 134
        Me.lblStdAnsatz.Text = "Std. Ansatz-Nr."
        Me.lblStdAnsatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(201, 154)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 20)
        Me.Label4.TabIndex = 137
        Me.Label4.Text = "bzw. Betrag"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 20)
        Me.Label5.TabIndex = 140
        Me.Label5.Text = "Leistungscode"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 20)
        Me.Label6.TabIndex = 141
        Me.Label6.Text = "Bezeichnung"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRapJahr
        '
        Me.lblRapJahr.Location = New System.Drawing.Point(8, 176)
        Me.lblRapJahr.Name = "lblRapJahr"
        Me.lblRapJahr.Size = New System.Drawing.Size(88, 20)
        Me.lblRapJahr.TabIndex = 142
        Me.lblRapJahr.Text = "Rapportjahr"
        Me.lblRapJahr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Location = New System.Drawing.Point(8, 198)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(40, 20)
        Me.lblAnzahl.TabIndex = 144
        Me.lblAnzahl.Text = "Anzahl"
        Me.lblAnzahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZeit
        '
        Me.lblZeit.Location = New System.Drawing.Point(8, 242)
        Me.lblZeit.Name = "lblZeit"
        Me.lblZeit.Size = New System.Drawing.Size(88, 20)
        Me.lblZeit.TabIndex = 146
        Me.lblZeit.Text = "Zeit von/bis"
        Me.lblZeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKommentar
        '
        Me.lblKommentar.Location = New System.Drawing.Point(8, 265)
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Size = New System.Drawing.Size(88, 20)
        Me.lblKommentar.TabIndex = 150
        Me.lblKommentar.Text = "Kommentar"
        Me.lblKommentar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEinheit
        '
        Me.lblEinheit.AutoSize = True
        Me.lblEinheit.Location = New System.Drawing.Point(173, 203)
        Me.lblEinheit.Name = "lblEinheit"
        Me.lblEinheit.Size = New System.Drawing.Size(26, 13)
        Me.lblEinheit.TabIndex = 151
        Me.lblEinheit.Text = "Std."
        Me.lblEinheit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFW
        '
        Me.lblFW.Location = New System.Drawing.Point(8, 220)
        Me.lblFW.Name = "lblFW"
        Me.lblFW.Size = New System.Drawing.Size(88, 20)
        Me.lblFW.TabIndex = 153
        Me.lblFW.Text = "Anzahl FW"
        Me.lblFW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFaktor
        '
        Me.lblFaktor.Location = New System.Drawing.Point(463, 110)
        Me.lblFaktor.Name = "lblFaktor"
        Me.lblFaktor.Size = New System.Drawing.Size(72, 20)
        Me.lblFaktor.TabIndex = 156
        Me.lblFaktor.Text = "Faktor"
        Me.lblFaktor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 86)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 20)
        Me.Label13.TabIndex = 157
        Me.Label13.Text = "Bemerkungen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnsVon
        '
        Me.lblAnsVon.Location = New System.Drawing.Point(159, 152)
        Me.lblAnsVon.Name = "lblAnsVon"
        Me.lblAnsVon.Size = New System.Drawing.Size(32, 20)
        Me.lblAnsVon.TabIndex = 159
        Me.lblAnsVon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(463, 39)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 20)
        Me.Label14.TabIndex = 160
        Me.Label14.Text = "Std. pro Tag"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmnuRapBe
        '
        Me.cmnuRapBe.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuZeitAusEin, Me.mnuZeitStdMin, Me.mnuFWAusEin, Me.mnuProInfoAusEin, Me.MenuItem1, Me.mnuTabProNr, Me.mnuTabAnsNr, Me.mnuTabAnsBet, Me.mnuTabLstBez})
        '
        'mnuZeitAusEin
        '
        Me.mnuZeitAusEin.Index = 0
        Me.mnuZeitAusEin.Text = "Zeit aus/ein"
        '
        'mnuZeitStdMin
        '
        Me.mnuZeitStdMin.Index = 1
        Me.mnuZeitStdMin.Text = "Zeit in Stunden/Minuten"
        '
        'mnuFWAusEin
        '
        Me.mnuFWAusEin.Index = 2
        Me.mnuFWAusEin.Text = "Anzahl in FW aus/ein"
        '
        'mnuProInfoAusEin
        '
        Me.mnuProInfoAusEin.Index = 3
        Me.mnuProInfoAusEin.Text = "Projektinfo"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.Text = "-"
        '
        'mnuTabProNr
        '
        Me.mnuTabProNr.Index = 5
        Me.mnuTabProNr.Text = "Tabulator Projekt-Nr."
        '
        'mnuTabAnsNr
        '
        Me.mnuTabAnsNr.Index = 6
        Me.mnuTabAnsNr.Text = "Tabulator Ansatz-Nr."
        '
        'mnuTabAnsBet
        '
        Me.mnuTabAnsBet.Index = 7
        Me.mnuTabAnsBet.Text = "Tabulator Ansatz-Betrag"
        '
        'mnuTabLstBez
        '
        Me.mnuTabLstBez.Index = 8
        Me.mnuTabLstBez.Text = "Tabulator Leistungsbezeichnung"
        '
        'btnvonZeit
        '
        Me.btnvonZeit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnvonZeit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnvonZeit.ForeColor = System.Drawing.SystemColors.Control
        Me.btnvonZeit.Image = CType(resources.GetObject("btnvonZeit.Image"), System.Drawing.Image)
        Me.btnvonZeit.Location = New System.Drawing.Point(142, 240)
        Me.btnvonZeit.Name = "btnvonZeit"
        Me.btnvonZeit.Size = New System.Drawing.Size(25, 25)
        Me.btnvonZeit.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btnvonZeit, "Beginnzeit der Arbeit")
        '
        'btnBisZeit
        '
        Me.btnBisZeit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBisZeit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBisZeit.ForeColor = System.Drawing.SystemColors.Control
        Me.btnBisZeit.Image = CType(resources.GetObject("btnBisZeit.Image"), System.Drawing.Image)
        Me.btnBisZeit.Location = New System.Drawing.Point(321, 240)
        Me.btnBisZeit.Name = "btnBisZeit"
        Me.btnBisZeit.Size = New System.Drawing.Size(25, 25)
        Me.btnBisZeit.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.btnBisZeit, "Endzeit der Arbeit")
        '
        'lblStd
        '
        Me.lblStd.Location = New System.Drawing.Point(201, 199)
        Me.lblStd.Name = "lblStd"
        Me.lblStd.Size = New System.Drawing.Size(60, 20)
        Me.lblStd.TabIndex = 156
        Me.lblStd.Text = "Std./Min."
        Me.lblStd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMin
        '
        Me.lblMin.Location = New System.Drawing.Point(306, 199)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(15, 20)
        Me.lblMin.TabIndex = 164
        Me.lblMin.Text = "/"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTextKons
        '
        Me.btnTextKons.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTextKons.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTextKons.ForeColor = System.Drawing.SystemColors.Control
        Me.btnTextKons.Image = CType(resources.GetObject("btnTextKons.Image"), System.Drawing.Image)
        Me.btnTextKons.Location = New System.Drawing.Point(668, 265)
        Me.btnTextKons.Name = "btnTextKons"
        Me.btnTextKons.Size = New System.Drawing.Size(25, 25)
        Me.btnTextKons.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.btnTextKons, "Textkonserve wählen")
        '
        'btnProSuchen
        '
        Me.btnProSuchen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProSuchen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProSuchen.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProSuchen.Image = CType(resources.GetObject("btnProSuchen.Image"), System.Drawing.Image)
        Me.btnProSuchen.Location = New System.Drawing.Point(689, 59)
        Me.btnProSuchen.Name = "btnProSuchen"
        Me.btnProSuchen.Size = New System.Drawing.Size(25, 25)
        Me.btnProSuchen.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.btnProSuchen, "Projekt suchen")
        '
        'btnValidieren
        '
        Me.btnValidieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnValidieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnValidieren.ForeColor = System.Drawing.SystemColors.Control
        Me.btnValidieren.Image = CType(resources.GetObject("btnValidieren.Image"), System.Drawing.Image)
        Me.btnValidieren.Location = New System.Drawing.Point(668, 295)
        Me.btnValidieren.Name = "btnValidieren"
        Me.btnValidieren.Size = New System.Drawing.Size(25, 25)
        Me.btnValidieren.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.btnValidieren, "Wörterbuch-Rechtschreibprüfung")
        '
        'btnEinstellungen
        '
        Me.btnEinstellungen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEinstellungen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEinstellungen.ForeColor = System.Drawing.SystemColors.Control
        Me.btnEinstellungen.Image = CType(resources.GetObject("btnEinstellungen.Image"), System.Drawing.Image)
        Me.btnEinstellungen.Location = New System.Drawing.Point(689, 37)
        Me.btnEinstellungen.Name = "btnEinstellungen"
        Me.btnEinstellungen.Size = New System.Drawing.Size(25, 25)
        Me.btnEinstellungen.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.btnEinstellungen, "Einstellungen bearbeiten")
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblProInfo)
        Me.Panel1.Location = New System.Drawing.Point(741, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(266, 385)
        Me.Panel1.TabIndex = 203
        '
        'lblProInfo
        '
        Me.lblProInfo.Location = New System.Drawing.Point(3, 2)
        Me.lblProInfo.Name = "lblProInfo"
        Me.lblProInfo.Size = New System.Drawing.Size(258, 376)
        Me.lblProInfo.TabIndex = 1
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(177, 7)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 20
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpeichern
        '
        Me.btnSpeichern.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnSpeichern.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSpeichern.Location = New System.Drawing.Point(96, 7)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 19
        Me.btnSpeichern.Text = "&Speichern"
        Me.btnSpeichern.UseAppStyling = False
        Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'dtpRapDat
        '
        Me.dtpRapDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Me.dtpRapDat.Location = New System.Drawing.Point(96, 40)
        Me.dtpRapDat.Name = "dtpRapDat"
        Me.dtpRapDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpRapDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpRapDat.TabIndex = 0
        Me.dtpRapDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbProjekteNummer
        '
        Me.cmbProjekteNummer.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteNummer.HasMRUList = True
        Me.cmbProjekteNummer.Location = New System.Drawing.Point(541, 62)
        Me.cmbProjekteNummer.MaxLength = 50
        Me.cmbProjekteNummer.Name = "cmbProjekteNummer"
        Me.cmbProjekteNummer.Nullable = False
        Me.cmbProjekteNummer.Size = New System.Drawing.Size(142, 19)
        Me.cmbProjekteNummer.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteNummer.TabIndex = 2
        Me.cmbProjekteNummer.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbProjekteCode
        '
        Me.cmbProjekteCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteCode.HasMRUList = True
        Me.cmbProjekteCode.Location = New System.Drawing.Point(95, 63)
        Me.cmbProjekteCode.MaxLength = 50
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.Nullable = False
        Me.cmbProjekteCode.Size = New System.Drawing.Size(342, 19)
        Me.cmbProjekteCode.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteCode.TabIndex = 1
        Me.cmbProjekteCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblBemerkungen
        '
        Me.lblBemerkungen.ForeColor = System.Drawing.Color.Red
        Me.lblBemerkungen.Location = New System.Drawing.Point(96, 87)
        Me.lblBemerkungen.Name = "lblBemerkungen"
        Me.lblBemerkungen.Size = New System.Drawing.Size(584, 20)
        Me.lblBemerkungen.TabIndex = 242
        Me.lblBemerkungen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLeistungscode
        '
        Me.cmbLeistungscode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbLeistungscode.HasMRUList = True
        Me.cmbLeistungscode.Location = New System.Drawing.Point(96, 111)
        Me.cmbLeistungscode.MaxLength = 61
        Me.cmbLeistungscode.Name = "cmbLeistungscode"
        Me.cmbLeistungscode.Size = New System.Drawing.Size(342, 19)
        Me.cmbLeistungscode.TabIndex = 3
        Me.cmbLeistungscode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbLeistungsbezeichnung
        '
        Me.cmbLeistungsbezeichnung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbLeistungsbezeichnung.HasMRUList = True
        Me.cmbLeistungsbezeichnung.Location = New System.Drawing.Point(95, 133)
        Me.cmbLeistungsbezeichnung.MaxLength = 50
        Me.cmbLeistungsbezeichnung.Name = "cmbLeistungsbezeichnung"
        Me.cmbLeistungsbezeichnung.Size = New System.Drawing.Size(342, 19)
        Me.cmbLeistungsbezeichnung.TabIndex = 4
        Me.cmbLeistungsbezeichnung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneAnsatzBetrag
        '
        Me.uneAnsatzBetrag.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnsatzBetrag.Location = New System.Drawing.Point(273, 155)
        Me.uneAnsatzBetrag.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.uneAnsatzBetrag.Name = "uneAnsatzBetrag"
        Me.uneAnsatzBetrag.NullText = "0"
        Me.uneAnsatzBetrag.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnsatzBetrag.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnsatzBetrag.Size = New System.Drawing.Size(72, 19)
        Me.uneAnsatzBetrag.TabIndex = 6
        Me.uneAnsatzBetrag.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'cmbAnsatzNr
        '
        Me.cmbAnsatzNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAnsatzNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbAnsatzNr.HasMRUList = True
        ValueListItem9.DataValue = "ValueListItem0"
        ValueListItem9.DisplayText = "1"
        ValueListItem10.DataValue = "ValueListItem1"
        ValueListItem10.DisplayText = "2"
        ValueListItem11.DataValue = "ValueListItem2"
        ValueListItem11.DisplayText = "3"
        ValueListItem12.DataValue = "ValueListItem3"
        ValueListItem12.DisplayText = "4"
        ValueListItem13.DataValue = "ValueListItem4"
        ValueListItem13.DisplayText = "5"
        ValueListItem14.DataValue = "ValueListItem5"
        ValueListItem14.DisplayText = "6"
        ValueListItem15.DataValue = "ValueListItem6"
        ValueListItem15.DisplayText = "7"
        ValueListItem16.DataValue = "ValueListItem7"
        ValueListItem16.DisplayText = "8"
        ValueListItem17.DataValue = "ValueListItem8"
        ValueListItem17.DisplayText = "9"
        Me.cmbAnsatzNr.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14, ValueListItem15, ValueListItem16, ValueListItem17})
        Me.cmbAnsatzNr.Location = New System.Drawing.Point(95, 155)
        Me.cmbAnsatzNr.MaxLength = 50
        Me.cmbAnsatzNr.Name = "cmbAnsatzNr"
        Me.cmbAnsatzNr.Nullable = False
        Me.cmbAnsatzNr.Size = New System.Drawing.Size(55, 19)
        Me.cmbAnsatzNr.TabIndex = 5
        Me.cmbAnsatzNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRapJahr
        '
        Me.txtRapJahr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtRapJahr.Location = New System.Drawing.Point(95, 177)
        Me.txtRapJahr.MaxLength = 4
        Me.txtRapJahr.Name = "txtRapJahr"
        Me.txtRapJahr.Size = New System.Drawing.Size(54, 19)
        Me.txtRapJahr.TabIndex = 7
        '
        'uneFaktorBetrag
        '
        Me.uneFaktorBetrag.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFaktorBetrag.Enabled = False
        Me.uneFaktorBetrag.Location = New System.Drawing.Point(541, 111)
        Me.uneFaktorBetrag.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.uneFaktorBetrag.Name = "uneFaktorBetrag"
        Me.uneFaktorBetrag.NullText = "0"
        Me.uneFaktorBetrag.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneFaktorBetrag.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneFaktorBetrag.Size = New System.Drawing.Size(80, 19)
        Me.uneFaktorBetrag.TabIndex = 21
        Me.uneFaktorBetrag.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneMinuten
        '
        Me.uneMinuten.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMinuten.Location = New System.Drawing.Point(321, 199)
        Me.uneMinuten.MaskInput = "{LOC}nn"
        Me.uneMinuten.MaxValue = 60
        Me.uneMinuten.MinValue = 0
        Me.uneMinuten.Name = "uneMinuten"
        Me.uneMinuten.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMinuten.Size = New System.Drawing.Size(24, 19)
        Me.uneMinuten.TabIndex = 10
        Me.uneMinuten.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneStunden
        '
        Me.uneStunden.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneStunden.Location = New System.Drawing.Point(273, 200)
        Me.uneStunden.MaskInput = "{LOC}nnn"
        Me.uneStunden.MinValue = 0
        Me.uneStunden.Name = "uneStunden"
        Me.uneStunden.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStunden.Size = New System.Drawing.Size(32, 19)
        Me.uneStunden.TabIndex = 9
        Me.uneStunden.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneAnzahl
        '
        Me.uneAnzahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzahl.Location = New System.Drawing.Point(95, 199)
        Me.uneAnzahl.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.NullText = "0"
        Me.uneAnzahl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahl.Size = New System.Drawing.Size(72, 19)
        Me.uneAnzahl.TabIndex = 8
        Me.uneAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'txtZeitBis
        '
        Me.txtZeitBis.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtZeitBis.InputMask = "{LOC}hh:mm"
        Me.txtZeitBis.Location = New System.Drawing.Point(272, 242)
        Me.txtZeitBis.Name = "txtZeitBis"
        Me.txtZeitBis.NonAutoSizeHeight = 20
        Me.txtZeitBis.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeitBis.Size = New System.Drawing.Size(43, 20)
        Me.txtZeitBis.TabIndex = 13
        Me.txtZeitBis.Text = "UltraMaskedEdit1"
        '
        'txtZeitVon
        '
        Me.txtZeitVon.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtZeitVon.InputMask = "{LOC}hh:mm"
        Me.txtZeitVon.Location = New System.Drawing.Point(94, 243)
        Me.txtZeitVon.Name = "txtZeitVon"
        Me.txtZeitVon.NonAutoSizeHeight = 20
        Me.txtZeitVon.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeitVon.Size = New System.Drawing.Size(43, 20)
        Me.txtZeitVon.TabIndex = 11
        Me.txtZeitVon.Text = "UltraMaskedEdit1"
        '
        'uneAnzahlFW
        '
        Me.uneAnzahlFW.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzahlFW.Location = New System.Drawing.Point(95, 221)
        Me.uneAnzahlFW.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneAnzahlFW.Name = "uneAnzahlFW"
        Me.uneAnzahlFW.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnzahlFW.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahlFW.Size = New System.Drawing.Size(72, 19)
        Me.uneAnzahlFW.TabIndex = 16
        Me.uneAnzahlFW.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'cmbWaehrung
        '
        Me.cmbWaehrung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbWaehrung.LimitToList = True
        Me.cmbWaehrung.Location = New System.Drawing.Point(272, 221)
        Me.cmbWaehrung.MaxLength = 10
        Me.cmbWaehrung.Name = "cmbWaehrung"
        Me.cmbWaehrung.Size = New System.Drawing.Size(73, 19)
        Me.cmbWaehrung.TabIndex = 17
        '
        'lblRapportArt
        '
        Me.lblRapportArt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRapportArt.AutoSize = True
        Me.lblRapportArt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRapportArt.ForeColor = System.Drawing.Color.Red
        Me.lblRapportArt.Location = New System.Drawing.Point(353, -22)
        Me.lblRapportArt.Name = "lblRapportArt"
        Me.lblRapportArt.Size = New System.Drawing.Size(160, 13)
        Me.lblRapportArt.TabIndex = 259
        Me.lblRapportArt.Text = "*  B u d g e t e i n t r a g  *"
        Me.lblRapportArt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 409)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1019, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 281
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(125, 21)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSaldo
        '
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Me.txtSaldo.Appearance = Appearance1
        Me.txtSaldo.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Location = New System.Drawing.Point(541, 40)
        Me.txtSaldo.MaxLength = 2
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Size = New System.Drawing.Size(100, 19)
        Me.txtSaldo.TabIndex = 283
        '
        'uneProAnzahl
        '
        Me.uneProAnzahl.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneProAnzahl.Appearance = Appearance4
        Me.uneProAnzahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneProAnzahl.Location = New System.Drawing.Point(541, 200)
        Me.uneProAnzahl.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneProAnzahl.Name = "uneProAnzahl"
        Me.uneProAnzahl.NullText = "0"
        Me.uneProAnzahl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneProAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneProAnzahl.Size = New System.Drawing.Size(80, 19)
        Me.uneProAnzahl.TabIndex = 23
        Me.uneProAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'lblProAnz
        '
        Me.lblProAnz.Location = New System.Drawing.Point(463, 200)
        Me.lblProAnz.Name = "lblProAnz"
        Me.lblProAnz.Size = New System.Drawing.Size(72, 20)
        Me.lblProAnz.TabIndex = 286
        Me.lblProAnz.Text = "pro Anzahl"
        Me.lblProAnz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneRabatt
        '
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneRabatt.Appearance = Appearance5
        Me.uneRabatt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneRabatt.Location = New System.Drawing.Point(541, 133)
        Me.uneRabatt.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.uneRabatt.Name = "uneRabatt"
        Me.uneRabatt.NullText = "0"
        Me.uneRabatt.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneRabatt.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneRabatt.Size = New System.Drawing.Size(80, 19)
        Me.uneRabatt.TabIndex = 22
        Me.uneRabatt.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'lblRabatt
        '
        Me.lblRabatt.Location = New System.Drawing.Point(463, 132)
        Me.lblRabatt.Name = "lblRabatt"
        Me.lblRabatt.Size = New System.Drawing.Size(51, 20)
        Me.lblRabatt.TabIndex = 284
        Me.lblRabatt.Text = "Rabatt"
        Me.lblRabatt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UltraSpellChecker
        '
        Me.UltraSpellChecker.ContainingControl = Me
        Me.UltraSpellChecker.Dictionary = ""
        Me.UltraSpellChecker.Mode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.Manual
        Me.UltraSpellChecker.SpellOptions.LanguageParser = Infragistics.Win.UltraWinSpellChecker.LanguageType.German
        Me.UltraSpellChecker.UserDictionary = ""
        '
        'txtKommentar
        '
        Me.txtKommentar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKommentar.Location = New System.Drawing.Point(94, 269)
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(568, 128)
        Me.UltraSpellChecker.SetSpellCheckerSettings(Me.txtKommentar, New Infragistics.Win.UltraWinSpellChecker.SpellCheckerSettings(True))
        Me.txtKommentar.TabIndex = 15
        Me.txtKommentar.Text = ""
        '
        'frmRapporteBearbeiten
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(1019, 431)
        Me.ContextMenu = Me.cmnuRapBe
        Me.Controls.Add(Me.btnEinstellungen)
        Me.Controls.Add(Me.txtKommentar)
        Me.Controls.Add(Me.btnValidieren)
        Me.Controls.Add(Me.uneProAnzahl)
        Me.Controls.Add(Me.lblProAnz)
        Me.Controls.Add(Me.uneRabatt)
        Me.Controls.Add(Me.lblRabatt)
        Me.Controls.Add(Me.txtSaldo)
        Me.Controls.Add(Me.btnProSuchen)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblRapportArt)
        Me.Controls.Add(Me.txtZeitBis)
        Me.Controls.Add(Me.txtZeitVon)
        Me.Controls.Add(Me.uneAnzahlFW)
        Me.Controls.Add(Me.cmbWaehrung)
        Me.Controls.Add(Me.uneFaktorBetrag)
        Me.Controls.Add(Me.uneMinuten)
        Me.Controls.Add(Me.uneStunden)
        Me.Controls.Add(Me.uneAnzahl)
        Me.Controls.Add(Me.txtRapJahr)
        Me.Controls.Add(Me.uneAnsatzBetrag)
        Me.Controls.Add(Me.cmbAnsatzNr)
        Me.Controls.Add(Me.cmbLeistungscode)
        Me.Controls.Add(Me.cmbLeistungsbezeichnung)
        Me.Controls.Add(Me.cmbProjekteNummer)
        Me.Controls.Add(Me.cmbProjekteCode)
        Me.Controls.Add(Me.lblBemerkungen)
        Me.Controls.Add(Me.dtpRapDat)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnTextKons)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblMin)
        Me.Controls.Add(Me.btnBisZeit)
        Me.Controls.Add(Me.btnvonZeit)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lblAnsVon)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblFaktor)
        Me.Controls.Add(Me.lblFW)
        Me.Controls.Add(Me.lblEinheit)
        Me.Controls.Add(Me.lblKommentar)
        Me.Controls.Add(Me.lblZeit)
        Me.Controls.Add(Me.lblAnzahl)
        Me.Controls.Add(Me.lblRapJahr)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblStdAnsatz)
        Me.Controls.Add(Me.lblProjektNr)
        Me.Controls.Add(Me.lblProjekt)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.lblStd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1035, 470)
        Me.Name = "frmRapporteBearbeiten"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rapport bearbeiten"
        Me.Panel1.ResumeLayout(False)
        CType(Me.dtpRapDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLeistungscode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLeistungsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnsatzBetrag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAnsatzNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFaktorBetrag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMinuten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStunden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahlFW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.txtSaldo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneProAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneRabatt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraSpellChecker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
