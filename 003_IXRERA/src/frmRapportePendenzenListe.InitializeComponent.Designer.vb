Partial Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRapportePendenzenListe))
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem23 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem24 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem26 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem27 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem28 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem29 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem30 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem31 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem32 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem33 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem34 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem35 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem36 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem41 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem42 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem43 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem44 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem45 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem46 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem47 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem48 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem49 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem50 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem51 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem52 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem53 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem54 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmTop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmJahr = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmFallNr = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmDatumEingang = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmDatumErfasst = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmMonat2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmMonat1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmWiederholungAnzMte = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmUpdatedDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmDatumNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmAusblendenNachTage = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmAbteilung = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmProzentErledigt = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmVerantwortlicher = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmFristIntern = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmDauer = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbWelchePendenzen = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbFensterPendenzenAus = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnQuit1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopy1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.cmbKurzzeichen = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnPrint1 = New System.Windows.Forms.Button()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.cmbWelchePendenzen2 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnQuit2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopy2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrint2 = New System.Windows.Forms.Button()
        Me.cmbProjektNummerSuche = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbProjektCodeSuche = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lbProNrSuche = New System.Windows.Forms.Label()
        Me.lbProSuche = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.cmbWelchePendenzen3 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnQuit3 = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopy3 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete3 = New Infragistics.Win.Misc.UltraButton()
        Me.btnPrint3 = New System.Windows.Forms.Button()
        Me.cmbAbteilung3 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lbAbtSuche = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeuSave = New Infragistics.Win.Misc.UltraButton()
        Me.btnErledigt = New System.Windows.Forms.Button()
        Me.btnEingang = New System.Windows.Forms.Button()
        Me.btnErfassung = New System.Windows.Forms.Button()
        Me.btnErledigtNein = New System.Windows.Forms.Button()
        Me.btnValidieren = New System.Windows.Forms.Button()
        Me.btnValidieren2 = New System.Windows.Forms.Button()
        Me.btnAnhangNeu = New System.Windows.Forms.Button()
        Me.btnAnhang = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PanelBearbeiten = New System.Windows.Forms.Panel()
        Me.lblDauer = New System.Windows.Forms.Label()
        Me.uneDauer = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblFristIntern = New System.Windows.Forms.Label()
        Me.dtpDatFristIntern = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtBemerkungen = New System.Windows.Forms.RichTextBox()
        Me.txtKommentar = New System.Windows.Forms.RichTextBox()
        Me.cbgelesen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lbAnzeigeTageVorher = New System.Windows.Forms.Label()
        Me.uneAnzeigeTageVorher = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lbProzentErledigt = New System.Windows.Forms.Label()
        Me.uneProzentErledigt = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblKommentar = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbVerantwortlicher = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtNeu = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PanelInfo = New System.Windows.Forms.Panel()
        Me.lblProInfo = New System.Windows.Forms.ListBox()
        Me.uneAusbAnzTage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lbAusbAnzTage = New System.Windows.Forms.Label()
        Me.lbPrioritaet = New System.Windows.Forms.Label()
        Me.cmbPrioritaet = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtUpdatedBy = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSachbearbeiter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbEingangBis = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lbErfasstBis = New System.Windows.Forms.Label()
        Me.cmbErfasstBis = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.dtpDatErfasst = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lbDatErfasst = New System.Windows.Forms.Label()
        Me.lbWiederholungMte = New System.Windows.Forms.Label()
        Me.dtpDatMut = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dtpDatNeu = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtpDatErledigt = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lbDatErledigt = New System.Windows.Forms.Label()
        Me.dtpDatFrist = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lbDatFrist = New System.Windows.Forms.Label()
        Me.uneFallNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lbFallNr = New System.Windows.Forms.Label()
        Me.lbBezeichnung = New System.Windows.Forms.Label()
        Me.cmbArt = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uneJahr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cmbProjekteNummer = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneWiederholung = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.dtpDatEingang = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lbWiederholung = New System.Windows.Forms.Label()
        Me.lbJahr = New System.Windows.Forms.Label()
        Me.lblProjektNr = New System.Windows.Forms.Label()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.lbDatEingang = New System.Windows.Forms.Label()
        Me.lbEingangBis = New System.Windows.Forms.Label()
        Me.UltraSpellChecker = New Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.cmTop.SuspendLayout()
        CType(Me.cmbWelchePendenzen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFensterPendenzenAus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbKurzzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.cmbWelchePendenzen2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjektNummerSuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjektCodeSuche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.cmbWelchePendenzen3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelBearbeiten.SuspendLayout()
        CType(Me.uneDauer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDatFristIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbgelesen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzeigeTageVorher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneProzentErledigt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVerantwortlicher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInfo.SuspendLayout()
        CType(Me.uneAusbAnzTage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPrioritaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUpdatedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSachbearbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEingangBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbErfasstBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDatErfasst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDatMut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDatNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDatErledigt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDatFrist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFallNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneWiederholung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDatEingang, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraSpellChecker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'TabControl1
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(0, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1097, 341)
        Me.TabControl1.TabIndex = 0
        'TabPage1
        Me.TabPage1.ContextMenuStrip = Me.cmTop
        Me.TabPage1.Controls.Add(Me.cmbWelchePendenzen)
        Me.TabPage1.Controls.Add(Me.cbFensterPendenzenAus)
        Me.TabPage1.Controls.Add(Me.btnQuit1)
        Me.TabPage1.Controls.Add(Me.btnCopy1)
        Me.TabPage1.Controls.Add(Me.btnDelete1)
        Me.TabPage1.Controls.Add(Me.cmbKurzzeichen)
        Me.TabPage1.Controls.Add(Me.btnPrint1)
        Me.TabPage1.Controls.Add(Me.lblKurzz)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1089, 315)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Mitarbeiter"
        'cmTop
        Me.cmTop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmJahr, Me.cmFallNr, Me.cmDatumEingang, Me.cmDatumErfasst, Me.cmMonat2, Me.cmMonat1, Me.cmWiederholungAnzMte, Me.cmUpdatedDate, Me.cmDatumNeu, Me.cmAusblendenNachTage, Me.cmAbteilung, Me.cmProzentErledigt, Me.cmVerantwortlicher, Me.cmFristIntern, Me.cmDauer})
        Me.cmTop.Name = "cmTop"
        Me.cmTop.Size = New System.Drawing.Size(295, 334)
        'cmJahr
        Me.cmJahr.Name = "cmJahr"
        Me.cmJahr.Size = New System.Drawing.Size(294, 22)
        Me.cmJahr.Text = "Jahr ein/aus"
        'cmFallNr
        Me.cmFallNr.Name = "cmFallNr"
        Me.cmFallNr.Size = New System.Drawing.Size(294, 22)
        Me.cmFallNr.Text = "Fall-Nr. ein/aus"
        'cmDatumEingang
        Me.cmDatumEingang.Name = "cmDatumEingang"
        Me.cmDatumEingang.Size = New System.Drawing.Size(294, 22)
        Me.cmDatumEingang.Text = "Eingang Unterlagen kompl. ein/aus"
        'cmDatumErfasst
        Me.cmDatumErfasst.Name = "cmDatumErfasst"
        Me.cmDatumErfasst.Size = New System.Drawing.Size(294, 22)
        Me.cmDatumErfasst.Text = "Erfassung abgeschlossen ein/aus"
        'cmMonat2
        Me.cmMonat2.Name = "cmMonat2"
        Me.cmMonat2.Size = New System.Drawing.Size(294, 22)
        Me.cmMonat2.Text = "erhalten bis ein/aus"
        'cmMonat1
        Me.cmMonat1.Name = "cmMonat1"
        Me.cmMonat1.Size = New System.Drawing.Size(294, 22)
        Me.cmMonat1.Text = "erfasst bis ein/aus"
        'cmWiederholungAnzMte
        Me.cmWiederholungAnzMte.Name = "cmWiederholungAnzMte"
        Me.cmWiederholungAnzMte.Size = New System.Drawing.Size(294, 22)
        Me.cmWiederholungAnzMte.Text = "Wiederholung Anzahl Monte ein/aus"
        'cmUpdatedDate
        Me.cmUpdatedDate.Name = "cmUpdatedDate"
        Me.cmUpdatedDate.Size = New System.Drawing.Size(294, 22)
        Me.cmUpdatedDate.Text = "geändert am ein/aus"
        'cmDatumNeu
        Me.cmDatumNeu.Name = "cmDatumNeu"
        Me.cmDatumNeu.Size = New System.Drawing.Size(294, 22)
        Me.cmDatumNeu.Text = "neu erstellt am ein/aus"
        'cmAusblendenNachTage
        Me.cmAusblendenNachTage.Name = "cmAusblendenNachTage"
        Me.cmAusblendenNachTage.Size = New System.Drawing.Size(294, 22)
        Me.cmAusblendenNachTage.Text = "Anzahl Tage für gelöschte Daten anzeigen"
        'cmAbteilung
        Me.cmAbteilung.Name = "cmAbteilung"
        Me.cmAbteilung.Size = New System.Drawing.Size(294, 22)
        Me.cmAbteilung.Text = "Abteilung"
        'cmProzentErledigt
        Me.cmProzentErledigt.Name = "cmProzentErledigt"
        Me.cmProzentErledigt.Size = New System.Drawing.Size(294, 22)
        Me.cmProzentErledigt.Text = "% Erledigt"
        'cmVerantwortlicher
        Me.cmVerantwortlicher.Name = "cmVerantwortlicher"
        Me.cmVerantwortlicher.Size = New System.Drawing.Size(294, 22)
        Me.cmVerantwortlicher.Text = "Verantwortlicher"
        'cmFristIntern
        Me.cmFristIntern.Name = "cmFristIntern"
        Me.cmFristIntern.Size = New System.Drawing.Size(294, 22)
        Me.cmFristIntern.Text = "Frist intern"
        'cmDauer
        Me.cmDauer.Name = "cmDauer"
        Me.cmDauer.Size = New System.Drawing.Size(294, 22)
        Me.cmDauer.Text = "Zeitaufwand"
        'cmbWelchePendenzen
        Me.cmbWelchePendenzen.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbWelchePendenzen.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbWelchePendenzen.HasMRUList = True
        ValueListItem1.DataValue = "2"
        ValueListItem1.DisplayText = "alle offene und erledigte Pendenzen"
        ValueListItem2.DataValue = "1"
        ValueListItem2.DisplayText = "alle offene Pendenzen"
        ValueListItem3.DataValue = "0"
        ValueListItem3.DisplayText = "offene Pendenzen gemäss Anzeigekriterien"
        Me.cmbWelchePendenzen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.cmbWelchePendenzen.LimitToList = True
        Me.cmbWelchePendenzen.Location = New System.Drawing.Point(511, 11)
        Me.cmbWelchePendenzen.MaxLength = 10
        Me.cmbWelchePendenzen.Name = "cmbWelchePendenzen"
        Me.cmbWelchePendenzen.Nullable = False
        Me.cmbWelchePendenzen.Size = New System.Drawing.Size(250, 19)
        Me.cmbWelchePendenzen.TabIndex = 6
        Me.cmbWelchePendenzen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'cbFensterPendenzenAus
        Me.cbFensterPendenzenAus.Location = New System.Drawing.Point(780, 11)
        Me.cbFensterPendenzenAus.Name = "cbFensterPendenzenAus"
        Me.cbFensterPendenzenAus.Size = New System.Drawing.Size(306, 20)
        Me.cbFensterPendenzenAus.TabIndex = 8
        Me.cbFensterPendenzenAus.Text = "dieses Fenster beim Programmstart nicht anzeigen"
        Me.cbFensterPendenzenAus.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'btnQuit1
        Me.btnQuit1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnQuit1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit1.Location = New System.Drawing.Point(394, 9)
        Me.btnQuit1.Name = "btnQuit1"
        Me.btnQuit1.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit1.TabIndex = 4
        Me.btnQuit1.Text = "&Schliessen"
        Me.btnQuit1.UseAppStyling = False
        Me.btnQuit1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnCopy1
        Me.btnCopy1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnCopy1.Location = New System.Drawing.Point(313, 9)
        Me.btnCopy1.Name = "btnCopy1"
        Me.btnCopy1.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy1.TabIndex = 2
        Me.btnCopy1.Text = "&Kopieren"
        Me.btnCopy1.UseAppStyling = False
        Me.btnCopy1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnDelete1
        Me.btnDelete1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnDelete1.Location = New System.Drawing.Point(232, 9)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 1
        Me.btnDelete1.Text = "&Löschen"
        Me.btnDelete1.UseAppStyling = False
        Me.btnDelete1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'cmbKurzzeichen
        Me.cmbKurzzeichen.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbKurzzeichen.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbKurzzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbKurzzeichen.HasMRUList = True
        ValueListItem4.DataValue = "ValueListItem0"
        ValueListItem4.DisplayText = "1"
        ValueListItem5.DataValue = "ValueListItem1"
        ValueListItem5.DisplayText = "2"
        ValueListItem6.DataValue = "ValueListItem2"
        ValueListItem6.DisplayText = "3"
        ValueListItem7.DataValue = "ValueListItem3"
        ValueListItem7.DisplayText = "4"
        ValueListItem8.DataValue = "ValueListItem4"
        ValueListItem8.DisplayText = "5"
        ValueListItem9.DataValue = "ValueListItem5"
        ValueListItem9.DisplayText = "6"
        ValueListItem10.DataValue = "ValueListItem6"
        ValueListItem10.DisplayText = "7"
        ValueListItem11.DataValue = "ValueListItem7"
        ValueListItem11.DisplayText = "8"
        ValueListItem12.DataValue = "ValueListItem8"
        ValueListItem12.DisplayText = "9"
        Me.cmbKurzzeichen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12})
        Me.cmbKurzzeichen.LimitToList = True
        Me.cmbKurzzeichen.Location = New System.Drawing.Point(148, 11)
        Me.cmbKurzzeichen.MaxLength = 10
        Me.cmbKurzzeichen.Name = "cmbKurzzeichen"
        Me.cmbKurzzeichen.Nullable = False
        Me.cmbKurzzeichen.Size = New System.Drawing.Size(78, 19)
        Me.cmbKurzzeichen.TabIndex = 0
        Me.cmbKurzzeichen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'btnPrint1
        Me.btnPrint1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrint1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrint1.Image = CType(resources.GetObject("btnPrint1.Image"), System.Drawing.Image)
        Me.btnPrint1.Location = New System.Drawing.Point(473, 8)
        Me.btnPrint1.Name = "btnPrint1"
        Me.btnPrint1.Size = New System.Drawing.Size(25, 25)
        Me.btnPrint1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnPrint1, "Pendenzen drucken")
        'lblKurzz
        Me.lblKurzz.Location = New System.Drawing.Point(8, 10)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(72, 20)
        Me.lblKurzz.TabIndex = 38
        Me.lblKurzz.Text = "Kurzzeichen"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabPage2
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.ContextMenuStrip = Me.cmTop
        Me.TabPage2.Controls.Add(Me.cmbWelchePendenzen2)
        Me.TabPage2.Controls.Add(Me.btnQuit2)
        Me.TabPage2.Controls.Add(Me.btnCopy2)
        Me.TabPage2.Controls.Add(Me.btnDelete2)
        Me.TabPage2.Controls.Add(Me.btnPrint2)
        Me.TabPage2.Controls.Add(Me.cmbProjektNummerSuche)
        Me.TabPage2.Controls.Add(Me.cmbProjektCodeSuche)
        Me.TabPage2.Controls.Add(Me.lbProNrSuche)
        Me.TabPage2.Controls.Add(Me.lbProSuche)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1075, 286)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Projekt"
        'cmbWelchePendenzen2
        Me.cmbWelchePendenzen2.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbWelchePendenzen2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbWelchePendenzen2.HasMRUList = True
        ValueListItem13.DataValue = "2"
        ValueListItem13.DisplayText = "alle offene und erledigte Pendenzen"
        ValueListItem14.DataValue = "1"
        ValueListItem14.DisplayText = "alle offene Pendenzen"
        ValueListItem15.DataValue = "0"
        ValueListItem15.DisplayText = "offene Pendenzen gemäss Anzeigekriterien"
        Me.cmbWelchePendenzen2.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem13, ValueListItem14, ValueListItem15})
        Me.cmbWelchePendenzen2.LimitToList = True
        Me.cmbWelchePendenzen2.Location = New System.Drawing.Point(906, 11)
        Me.cmbWelchePendenzen2.MaxLength = 10
        Me.cmbWelchePendenzen2.Name = "cmbWelchePendenzen2"
        Me.cmbWelchePendenzen2.Nullable = False
        Me.cmbWelchePendenzen2.Size = New System.Drawing.Size(250, 19)
        Me.cmbWelchePendenzen2.TabIndex = 6
        Me.cmbWelchePendenzen2.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'btnQuit2
        Me.btnQuit2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnQuit2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit2.Location = New System.Drawing.Point(796, 9)
        Me.btnQuit2.Name = "btnQuit2"
        Me.btnQuit2.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit2.TabIndex = 4
        Me.btnQuit2.Text = "&Schliessen"
        Me.btnQuit2.UseAppStyling = False
        Me.btnQuit2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnCopy2
        Me.btnCopy2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnCopy2.Location = New System.Drawing.Point(718, 9)
        Me.btnCopy2.Name = "btnCopy2"
        Me.btnCopy2.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy2.TabIndex = 3
        Me.btnCopy2.Text = "&Kopieren"
        Me.btnCopy2.UseAppStyling = False
        Me.btnCopy2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnDelete2
        Me.btnDelete2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnDelete2.Location = New System.Drawing.Point(637, 9)
        Me.btnDelete2.Name = "btnDelete2"
        Me.btnDelete2.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete2.TabIndex = 2
        Me.btnDelete2.Text = "&Löschen"
        Me.btnDelete2.UseAppStyling = False
        Me.btnDelete2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnPrint2
        Me.btnPrint2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrint2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrint2.Image = CType(resources.GetObject("btnPrint2.Image"), System.Drawing.Image)
        Me.btnPrint2.Location = New System.Drawing.Point(875, 8)
        Me.btnPrint2.Name = "btnPrint2"
        Me.btnPrint2.Size = New System.Drawing.Size(24, 24)
        Me.btnPrint2.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnPrint2, "Pendenzen drucken")
        'cmbProjektNummerSuche
        Me.cmbProjektNummerSuche.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbProjektNummerSuche.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjektNummerSuche.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjektNummerSuche.HasMRUList = True
        Me.cmbProjektNummerSuche.LimitToList = True
        Me.cmbProjektNummerSuche.Location = New System.Drawing.Point(503, 11)
        Me.cmbProjektNummerSuche.MaxLength = 50
        Me.cmbProjektNummerSuche.Name = "cmbProjektNummerSuche"
        Me.cmbProjektNummerSuche.Size = New System.Drawing.Size(128, 19)
        Me.cmbProjektNummerSuche.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjektNummerSuche.TabIndex = 1
        Me.cmbProjektNummerSuche.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'cmbProjektCodeSuche
        Me.cmbProjektCodeSuche.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbProjektCodeSuche.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjektCodeSuche.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjektCodeSuche.HasMRUList = True
        Me.cmbProjektCodeSuche.LimitToList = True
        Me.cmbProjektCodeSuche.Location = New System.Drawing.Point(116, 11)
        Me.cmbProjektCodeSuche.MaxLength = 50
        Me.cmbProjektCodeSuche.MaxMRUItems = 8
        Me.cmbProjektCodeSuche.Name = "cmbProjektCodeSuche"
        Me.cmbProjektCodeSuche.Size = New System.Drawing.Size(259, 19)
        Me.cmbProjektCodeSuche.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjektCodeSuche.TabIndex = 0
        Me.cmbProjektCodeSuche.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'lbProNrSuche
        Me.lbProNrSuche.Location = New System.Drawing.Point(397, 10)
        Me.lbProNrSuche.Name = "lbProNrSuche"
        Me.lbProNrSuche.Size = New System.Drawing.Size(88, 20)
        Me.lbProNrSuche.TabIndex = 229
        Me.lbProNrSuche.Text = "Projekt-Nr."
        Me.lbProNrSuche.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lbProSuche
        Me.lbProSuche.Location = New System.Drawing.Point(8, 10)
        Me.lbProSuche.Name = "lbProSuche"
        Me.lbProSuche.Size = New System.Drawing.Size(102, 20)
        Me.lbProSuche.TabIndex = 228
        Me.lbProSuche.Text = "Projekt"
        Me.lbProSuche.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TabPage3
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.ContextMenuStrip = Me.cmTop
        Me.TabPage3.Controls.Add(Me.cmbWelchePendenzen3)
        Me.TabPage3.Controls.Add(Me.btnQuit3)
        Me.TabPage3.Controls.Add(Me.btnCopy3)
        Me.TabPage3.Controls.Add(Me.btnDelete3)
        Me.TabPage3.Controls.Add(Me.btnPrint3)
        Me.TabPage3.Controls.Add(Me.cmbAbteilung3)
        Me.TabPage3.Controls.Add(Me.lbAbtSuche)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1075, 286)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Abteilungen"
        'cmbWelchePendenzen3
        Me.cmbWelchePendenzen3.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbWelchePendenzen3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbWelchePendenzen3.HasMRUList = True
        ValueListItem16.DataValue = "2"
        ValueListItem16.DisplayText = "alle offene und erledigte Pendenzen"
        ValueListItem17.DataValue = "1"
        ValueListItem17.DisplayText = "alle offene Pendenzen"
        ValueListItem18.DataValue = "0"
        ValueListItem18.DisplayText = "offene Pendenzen gemäss Anzeigekriterien"
        Me.cmbWelchePendenzen3.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem16, ValueListItem17, ValueListItem18})
        Me.cmbWelchePendenzen3.LimitToList = True
        Me.cmbWelchePendenzen3.Location = New System.Drawing.Point(507, 10)
        Me.cmbWelchePendenzen3.MaxLength = 10
        Me.cmbWelchePendenzen3.Name = "cmbWelchePendenzen3"
        Me.cmbWelchePendenzen3.Nullable = False
        Me.cmbWelchePendenzen3.Size = New System.Drawing.Size(250, 19)
        Me.cmbWelchePendenzen3.TabIndex = 5
        Me.cmbWelchePendenzen3.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'btnQuit3
        Me.btnQuit3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnQuit3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit3.Location = New System.Drawing.Point(394, 8)
        Me.btnQuit3.Name = "btnQuit3"
        Me.btnQuit3.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit3.TabIndex = 3
        Me.btnQuit3.Text = "&Schliessen"
        Me.btnQuit3.UseAppStyling = False
        Me.btnQuit3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnCopy3
        Me.btnCopy3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnCopy3.Location = New System.Drawing.Point(313, 8)
        Me.btnCopy3.Name = "btnCopy3"
        Me.btnCopy3.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy3.TabIndex = 2
        Me.btnCopy3.Text = "&Kopieren"
        Me.btnCopy3.UseAppStyling = False
        Me.btnCopy3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnDelete3
        Me.btnDelete3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnDelete3.Location = New System.Drawing.Point(232, 8)
        Me.btnDelete3.Name = "btnDelete3"
        Me.btnDelete3.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete3.TabIndex = 1
        Me.btnDelete3.Text = "&Löschen"
        Me.btnDelete3.UseAppStyling = False
        Me.btnDelete3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnPrint3
        Me.btnPrint3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrint3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint3.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrint3.Image = CType(resources.GetObject("btnPrint3.Image"), System.Drawing.Image)
        Me.btnPrint3.Location = New System.Drawing.Point(473, 7)
        Me.btnPrint3.Name = "btnPrint3"
        Me.btnPrint3.Size = New System.Drawing.Size(24, 24)
        Me.btnPrint3.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnPrint3, "Pendenzen drucken")
        'cmbAbteilung3
        Me.cmbAbteilung3.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbAbteilung3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung3.HasMRUList = True
        ValueListItem19.DataValue = "ValueListItem0"
        ValueListItem19.DisplayText = "1"
        ValueListItem20.DataValue = "ValueListItem1"
        ValueListItem20.DisplayText = "2"
        ValueListItem21.DataValue = "ValueListItem2"
        ValueListItem21.DisplayText = "3"
        ValueListItem22.DataValue = "ValueListItem3"
        ValueListItem22.DisplayText = "4"
        ValueListItem23.DataValue = "ValueListItem4"
        ValueListItem23.DisplayText = "5"
        ValueListItem24.DataValue = "ValueListItem5"
        ValueListItem24.DisplayText = "6"
        ValueListItem25.DataValue = "ValueListItem6"
        ValueListItem25.DisplayText = "7"
        ValueListItem26.DataValue = "ValueListItem7"
        ValueListItem26.DisplayText = "8"
        ValueListItem27.DataValue = "ValueListItem8"
        ValueListItem27.DisplayText = "9"
        Me.cmbAbteilung3.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem19, ValueListItem20, ValueListItem21, ValueListItem22, ValueListItem23, ValueListItem24, ValueListItem25, ValueListItem26, ValueListItem27})
        Me.cmbAbteilung3.LimitToList = True
        Me.cmbAbteilung3.Location = New System.Drawing.Point(146, 10)
        Me.cmbAbteilung3.MaxLength = 10
        Me.cmbAbteilung3.Name = "cmbAbteilung3"
        Me.cmbAbteilung3.Nullable = False
        Me.cmbAbteilung3.Size = New System.Drawing.Size(78, 19)
        Me.cmbAbteilung3.TabIndex = 0
        Me.cmbAbteilung3.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'lbAbtSuche
        Me.lbAbtSuche.Location = New System.Drawing.Point(8, 10)
        Me.lbAbtSuche.Name = "lbAbtSuche"
        Me.lbAbtSuche.Size = New System.Drawing.Size(72, 20)
        Me.lbAbtSuche.TabIndex = 40
        Me.lbAbtSuche.Text = "Abteilung"
        Me.lbAbtSuche.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'btnQuit
        Me.btnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnQuit.Location = New System.Drawing.Point(235, 349)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 24)
        Me.btnQuit.TabIndex = 41
        Me.btnQuit.Text = "&Abbrechen"
        Me.ToolTip1.SetToolTip(Me.btnQuit, "Eingabe abbrechen")
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnNeuSave
        Me.btnNeuSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeuSave.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnNeuSave.Location = New System.Drawing.Point(150, 349)
        Me.btnNeuSave.Name = "btnNeuSave"
        Me.btnNeuSave.Size = New System.Drawing.Size(75, 24)
        Me.btnNeuSave.TabIndex = 40
        Me.btnNeuSave.Text = "&Neu"
        Me.ToolTip1.SetToolTip(Me.btnNeuSave, "neue Leistung erfassen")
        Me.btnNeuSave.UseAppStyling = False
        Me.btnNeuSave.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        'btnErledigt
        Me.btnErledigt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnErledigt.Enabled = False
        Me.btnErledigt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnErledigt.ForeColor = System.Drawing.SystemColors.Control
        Me.btnErledigt.Image = CType(resources.GetObject("btnErledigt.Image"), System.Drawing.Image)
        Me.btnErledigt.Location = New System.Drawing.Point(237, 166)
        Me.btnErledigt.Name = "btnErledigt"
        Me.btnErledigt.Size = New System.Drawing.Size(25, 25)
        Me.btnErledigt.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.btnErledigt, "Heute für Datum Erledigt und allenfalls wiederholen!")
        'btnEingang
        Me.btnEingang.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEingang.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEingang.ForeColor = System.Drawing.SystemColors.Control
        Me.btnEingang.Image = CType(resources.GetObject("btnEingang.Image"), System.Drawing.Image)
        Me.btnEingang.Location = New System.Drawing.Point(237, 91)
        Me.btnEingang.Name = "btnEingang"
        Me.btnEingang.Size = New System.Drawing.Size(25, 25)
        Me.btnEingang.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.btnEingang, "Heute für Datum Eingang")
        'btnErfassung
        Me.btnErfassung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnErfassung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnErfassung.ForeColor = System.Drawing.SystemColors.Control
        Me.btnErfassung.Image = CType(resources.GetObject("btnErfassung.Image"), System.Drawing.Image)
        Me.btnErfassung.Location = New System.Drawing.Point(237, 116)
        Me.btnErfassung.Name = "btnErfassung"
        Me.btnErfassung.Size = New System.Drawing.Size(25, 25)
        Me.btnErfassung.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnErfassung, "Heute für Datum Erfassung")
        'btnErledigtNein
        Me.btnErledigtNein.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnErledigtNein.Enabled = False
        Me.btnErledigtNein.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnErledigtNein.ForeColor = System.Drawing.SystemColors.Control
        Me.btnErledigtNein.Image = CType(resources.GetObject("btnErledigtNein.Image"), System.Drawing.Image)
        Me.btnErledigtNein.Location = New System.Drawing.Point(268, 167)
        Me.btnErledigtNein.Name = "btnErledigtNein"
        Me.btnErledigtNein.Size = New System.Drawing.Size(25, 25)
        Me.btnErledigtNein.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.btnErledigtNein, "Erledigt aufheben!")
        'btnValidieren
        Me.btnValidieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnValidieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnValidieren.ForeColor = System.Drawing.SystemColors.Control
        Me.btnValidieren.Image = CType(resources.GetObject("btnValidieren.Image"), System.Drawing.Image)
        Me.btnValidieren.Location = New System.Drawing.Point(770, 195)
        Me.btnValidieren.Name = "btnValidieren"
        Me.btnValidieren.Size = New System.Drawing.Size(25, 25)
        Me.btnValidieren.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.btnValidieren, "Wörterbuch-Rechtschreibprüfung")
        'btnValidieren2
        Me.btnValidieren2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnValidieren2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnValidieren2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnValidieren2.Image = CType(resources.GetObject("btnValidieren2.Image"), System.Drawing.Image)
        Me.btnValidieren2.Location = New System.Drawing.Point(770, 254)
        Me.btnValidieren2.Name = "btnValidieren2"
        Me.btnValidieren2.Size = New System.Drawing.Size(25, 25)
        Me.btnValidieren2.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.btnValidieren2, "Wörterbuch-Rechtschreibprüfung")
        'btnAnhangNeu
        Me.btnAnhangNeu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnhangNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnhangNeu.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnhangNeu.Image = CType(resources.GetObject("btnAnhangNeu.Image"), System.Drawing.Image)
        Me.btnAnhangNeu.Location = New System.Drawing.Point(257, 13)
        Me.btnAnhangNeu.Name = "btnAnhangNeu"
        Me.btnAnhangNeu.Size = New System.Drawing.Size(25, 25)
        Me.btnAnhangNeu.TabIndex = 301
        Me.ToolTip1.SetToolTip(Me.btnAnhangNeu, "Anhang einlesen")
        'btnAnhang
        Me.btnAnhang.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnhang.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnhang.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnhang.Image = CType(resources.GetObject("btnAnhang.Image"), System.Drawing.Image)
        Me.btnAnhang.Location = New System.Drawing.Point(233, 13)
        Me.btnAnhang.Name = "btnAnhang"
        Me.btnAnhang.Size = New System.Drawing.Size(25, 25)
        Me.btnAnhang.TabIndex = 300
        Me.ToolTip1.SetToolTip(Me.btnAnhang, "Anhang anzeigen")
        'StatusStrip1
        Me.StatusStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(4, 707)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1097, 23)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        'ToolStripStatusLabel1
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 18)
        'ToolStripStatusLabel2
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 18)
        'ToolStripStatusLabel3
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(0, 18)
        'PanelBearbeiten
        Me.PanelBearbeiten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBearbeiten.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBearbeiten.Controls.Add(Me.btnAnhangNeu)
        Me.PanelBearbeiten.Controls.Add(Me.lblDauer)
        Me.PanelBearbeiten.Controls.Add(Me.btnAnhang)
        Me.PanelBearbeiten.Controls.Add(Me.uneDauer)
        Me.PanelBearbeiten.Controls.Add(Me.lblFristIntern)
        Me.PanelBearbeiten.Controls.Add(Me.dtpDatFristIntern)
        Me.PanelBearbeiten.Controls.Add(Me.txtBemerkungen)
        Me.PanelBearbeiten.Controls.Add(Me.txtKommentar)
        Me.PanelBearbeiten.Controls.Add(Me.cbgelesen)
        Me.PanelBearbeiten.Controls.Add(Me.lbAnzeigeTageVorher)
        Me.PanelBearbeiten.Controls.Add(Me.uneAnzeigeTageVorher)
        Me.PanelBearbeiten.Controls.Add(Me.btnValidieren2)
        Me.PanelBearbeiten.Controls.Add(Me.btnValidieren)
        Me.PanelBearbeiten.Controls.Add(Me.lbProzentErledigt)
        Me.PanelBearbeiten.Controls.Add(Me.uneProzentErledigt)
        Me.PanelBearbeiten.Controls.Add(Me.lblKommentar)
        Me.PanelBearbeiten.Controls.Add(Me.btnErledigtNein)
        Me.PanelBearbeiten.Controls.Add(Me.Label7)
        Me.PanelBearbeiten.Controls.Add(Me.cmbAbteilung)
        Me.PanelBearbeiten.Controls.Add(Me.Label6)
        Me.PanelBearbeiten.Controls.Add(Me.cmbVerantwortlicher)
        Me.PanelBearbeiten.Controls.Add(Me.txtNeu)
        Me.PanelBearbeiten.Controls.Add(Me.Label5)
        Me.PanelBearbeiten.Controls.Add(Me.btnErfassung)
        Me.PanelBearbeiten.Controls.Add(Me.PanelInfo)
        Me.PanelBearbeiten.Controls.Add(Me.uneAusbAnzTage)
        Me.PanelBearbeiten.Controls.Add(Me.lbAusbAnzTage)
        Me.PanelBearbeiten.Controls.Add(Me.lbPrioritaet)
        Me.PanelBearbeiten.Controls.Add(Me.cmbPrioritaet)
        Me.PanelBearbeiten.Controls.Add(Me.btnEingang)
        Me.PanelBearbeiten.Controls.Add(Me.btnErledigt)
        Me.PanelBearbeiten.Controls.Add(Me.txtUpdatedBy)
        Me.PanelBearbeiten.Controls.Add(Me.Label2)
        Me.PanelBearbeiten.Controls.Add(Me.Label1)
        Me.PanelBearbeiten.Controls.Add(Me.cmbSachbearbeiter)
        Me.PanelBearbeiten.Controls.Add(Me.cmbEingangBis)
        Me.PanelBearbeiten.Controls.Add(Me.lbErfasstBis)
        Me.PanelBearbeiten.Controls.Add(Me.cmbErfasstBis)
        Me.PanelBearbeiten.Controls.Add(Me.dtpDatErfasst)
        Me.PanelBearbeiten.Controls.Add(Me.lbDatErfasst)
        Me.PanelBearbeiten.Controls.Add(Me.lbWiederholungMte)
        Me.PanelBearbeiten.Controls.Add(Me.dtpDatMut)
        Me.PanelBearbeiten.Controls.Add(Me.Label9)
        Me.PanelBearbeiten.Controls.Add(Me.dtpDatNeu)
        Me.PanelBearbeiten.Controls.Add(Me.Label8)
        Me.PanelBearbeiten.Controls.Add(Me.dtpDatErledigt)
        Me.PanelBearbeiten.Controls.Add(Me.lbDatErledigt)
        Me.PanelBearbeiten.Controls.Add(Me.dtpDatFrist)
        Me.PanelBearbeiten.Controls.Add(Me.lbDatFrist)
        Me.PanelBearbeiten.Controls.Add(Me.uneFallNr)
        Me.PanelBearbeiten.Controls.Add(Me.lbFallNr)
        Me.PanelBearbeiten.Controls.Add(Me.lbBezeichnung)
        Me.PanelBearbeiten.Controls.Add(Me.cmbArt)
        Me.PanelBearbeiten.Controls.Add(Me.Label3)
        Me.PanelBearbeiten.Controls.Add(Me.uneJahr)
        Me.PanelBearbeiten.Controls.Add(Me.cmbProjekteNummer)
        Me.PanelBearbeiten.Controls.Add(Me.cmbProjekteCode)
        Me.PanelBearbeiten.Controls.Add(Me.uneWiederholung)
        Me.PanelBearbeiten.Controls.Add(Me.dtpDatEingang)
        Me.PanelBearbeiten.Controls.Add(Me.lbWiederholung)
        Me.PanelBearbeiten.Controls.Add(Me.lbJahr)
        Me.PanelBearbeiten.Controls.Add(Me.lblProjektNr)
        Me.PanelBearbeiten.Controls.Add(Me.lblProjekt)
        Me.PanelBearbeiten.Controls.Add(Me.lbDatEingang)
        Me.PanelBearbeiten.Controls.Add(Me.lbEingangBis)
        Me.PanelBearbeiten.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelBearbeiten.Location = New System.Drawing.Point(0, 383)
        Me.PanelBearbeiten.Name = "PanelBearbeiten"
        Me.PanelBearbeiten.Size = New System.Drawing.Size(1089, 347)
        Me.PanelBearbeiten.TabIndex = 205
        'lblDauer
        Me.lblDauer.Location = New System.Drawing.Point(309, 169)
        Me.lblDauer.Name = "lblDauer"
        Me.lblDauer.Size = New System.Drawing.Size(77, 20)
        Me.lblDauer.TabIndex = 299
        Me.lblDauer.Text = "Zeitaufwand"
        Me.lblDauer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'uneDauer
        Me.uneDauer.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneDauer.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneDauer.Location = New System.Drawing.Point(394, 170)
        Me.uneDauer.MaskInput = "{LOC}-nnnn.nn"
        Me.uneDauer.Name = "uneDauer"
        Me.uneDauer.NullText = "0"
        Me.uneDauer.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneDauer.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneDauer.Size = New System.Drawing.Size(68, 19)
        Me.uneDauer.TabIndex = 24
        Me.uneDauer.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        'lblFristIntern
        Me.lblFristIntern.Location = New System.Drawing.Point(309, 143)
        Me.lblFristIntern.Name = "lblFristIntern"
        Me.lblFristIntern.Size = New System.Drawing.Size(77, 20)
        Me.lblFristIntern.TabIndex = 297
        Me.lblFristIntern.Text = "Frist intern"
        Me.lblFristIntern.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'dtpDatFristIntern
        Me.dtpDatFristIntern.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpDatFristIntern.Location = New System.Drawing.Point(394, 144)
        Me.dtpDatFristIntern.Name = "dtpDatFristIntern"
        Me.dtpDatFristIntern.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpDatFristIntern.Size = New System.Drawing.Size(85, 19)
        Me.dtpDatFristIntern.TabIndex = 19
        Me.dtpDatFristIntern.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'txtBemerkungen
        Me.txtBemerkungen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBemerkungen.Location = New System.Drawing.Point(146, 254)
        Me.txtBemerkungen.Name = "txtBemerkungen"
        Me.txtBemerkungen.Size = New System.Drawing.Size(621, 56)
        Me.UltraSpellChecker.SetSpellCheckerSettings(Me.txtBemerkungen, New Infragistics.Win.UltraWinSpellChecker.SpellCheckerSettings(True))
        Me.txtBemerkungen.TabIndex = 27
        Me.txtBemerkungen.Text = ""
        'txtKommentar
        Me.txtKommentar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKommentar.Location = New System.Drawing.Point(146, 195)
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(621, 56)
        Me.UltraSpellChecker.SetSpellCheckerSettings(Me.txtKommentar, New Infragistics.Win.UltraWinSpellChecker.SpellCheckerSettings(True))
        Me.txtKommentar.TabIndex = 26
        Me.txtKommentar.Text = ""
        'cbgelesen
        Me.cbgelesen.Location = New System.Drawing.Point(699, 17)
        Me.cbgelesen.Name = "cbgelesen"
        Me.cbgelesen.Size = New System.Drawing.Size(81, 20)
        Me.cbgelesen.TabIndex = 3
        Me.cbgelesen.Text = "gelesen"
        Me.cbgelesen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'lbAnzeigeTageVorher
        Me.lbAnzeigeTageVorher.Location = New System.Drawing.Point(552, 143)
        Me.lbAnzeigeTageVorher.Name = "lbAnzeigeTageVorher"
        Me.lbAnzeigeTageVorher.Size = New System.Drawing.Size(139, 20)
        Me.lbAnzeigeTageVorher.TabIndex = 295
        Me.lbAnzeigeTageVorher.Text = "Tage vor Frist anzeigen"
        Me.lbAnzeigeTageVorher.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'uneAnzeigeTageVorher
        Me.uneAnzeigeTageVorher.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneAnzeigeTageVorher.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzeigeTageVorher.Location = New System.Drawing.Point(699, 144)
        Me.uneAnzeigeTageVorher.MaskInput = "{LOC}-nnnn"
        Me.uneAnzeigeTageVorher.Name = "uneAnzeigeTageVorher"
        Me.uneAnzeigeTageVorher.NullText = "0"
        Me.uneAnzeigeTageVorher.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzeigeTageVorher.Size = New System.Drawing.Size(68, 19)
        Me.uneAnzeigeTageVorher.TabIndex = 20
        Me.uneAnzeigeTageVorher.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        'lbProzentErledigt
        Me.lbProzentErledigt.Location = New System.Drawing.Point(486, 92)
        Me.lbProzentErledigt.Name = "lbProzentErledigt"
        Me.lbProzentErledigt.Size = New System.Drawing.Size(63, 20)
        Me.lbProzentErledigt.TabIndex = 291
        Me.lbProzentErledigt.Text = "% Erledigt"
        Me.lbProzentErledigt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'uneProzentErledigt
        Me.uneProzentErledigt.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneProzentErledigt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneProzentErledigt.Location = New System.Drawing.Point(555, 93)
        Me.uneProzentErledigt.MaskInput = "{LOC}nnn"
        Me.uneProzentErledigt.MaxValue = 100
        Me.uneProzentErledigt.MinValue = 0
        Me.uneProzentErledigt.Name = "uneProzentErledigt"
        Me.uneProzentErledigt.NullText = "0"
        Me.uneProzentErledigt.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneProzentErledigt.Size = New System.Drawing.Size(68, 19)
        Me.uneProzentErledigt.TabIndex = 12
        Me.uneProzentErledigt.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        'lblKommentar
        Me.lblKommentar.Location = New System.Drawing.Point(8, 193)
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Size = New System.Drawing.Size(88, 20)
        Me.lblKommentar.TabIndex = 289
        Me.lblKommentar.Text = "Beschreibung"
        Me.lblKommentar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label7
        Me.Label7.Location = New System.Drawing.Point(486, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 20)
        Me.Label7.TabIndex = 287
        Me.Label7.Text = "Abteilung"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'cmbAbteilung
        Me.cmbAbteilung.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbAbteilung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung.HasMRUList = True
        ValueListItem28.DataValue = "ValueListItem0"
        ValueListItem28.DisplayText = "1"
        ValueListItem29.DataValue = "ValueListItem1"
        ValueListItem29.DisplayText = "2"
        ValueListItem30.DataValue = "ValueListItem2"
        ValueListItem30.DisplayText = "3"
        ValueListItem31.DataValue = "ValueListItem3"
        ValueListItem31.DisplayText = "4"
        ValueListItem32.DataValue = "ValueListItem4"
        ValueListItem32.DisplayText = "5"
        ValueListItem33.DataValue = "ValueListItem5"
        ValueListItem33.DisplayText = "6"
        ValueListItem34.DataValue = "ValueListItem6"
        ValueListItem34.DisplayText = "7"
        ValueListItem35.DataValue = "ValueListItem7"
        ValueListItem35.DisplayText = "8"
        ValueListItem36.DataValue = "ValueListItem8"
        ValueListItem36.DisplayText = "9"
        Me.cmbAbteilung.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem28, ValueListItem29, ValueListItem30, ValueListItem31, ValueListItem32, ValueListItem33, ValueListItem34, ValueListItem35, ValueListItem36})
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(555, 18)
        Me.cmbAbteilung.MaxLength = 10
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(78, 19)
        Me.cmbAbteilung.TabIndex = 2
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'Label6
        Me.Label6.Location = New System.Drawing.Point(309, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 20)
        Me.Label6.TabIndex = 285
        Me.Label6.Text = "Verantwortlicher"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'cmbVerantwortlicher
        Me.cmbVerantwortlicher.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbVerantwortlicher.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVerantwortlicher.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVerantwortlicher.HasMRUList = True
        ValueListItem37.DataValue = "ValueListItem0"
        ValueListItem37.DisplayText = "1"
        ValueListItem38.DataValue = "ValueListItem1"
        ValueListItem38.DisplayText = "2"
        ValueListItem39.DataValue = "ValueListItem2"
        ValueListItem39.DisplayText = "3"
        ValueListItem40.DataValue = "ValueListItem3"
        ValueListItem40.DisplayText = "4"
        ValueListItem41.DataValue = "ValueListItem4"
        ValueListItem41.DisplayText = "5"
        ValueListItem42.DataValue = "ValueListItem5"
        ValueListItem42.DisplayText = "6"
        ValueListItem43.DataValue = "ValueListItem6"
        ValueListItem43.DisplayText = "7"
        ValueListItem44.DataValue = "ValueListItem7"
        ValueListItem44.DisplayText = "8"
        ValueListItem45.DataValue = "ValueListItem8"
        ValueListItem45.DisplayText = "9"
        Me.cmbVerantwortlicher.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem37, ValueListItem38, ValueListItem39, ValueListItem40, ValueListItem41, ValueListItem42, ValueListItem43, ValueListItem44, ValueListItem45})
        Me.cmbVerantwortlicher.LimitToList = True
        Me.cmbVerantwortlicher.Location = New System.Drawing.Point(401, 17)
        Me.cmbVerantwortlicher.MaxLength = 10
        Me.cmbVerantwortlicher.Name = "cmbVerantwortlicher"
        Me.cmbVerantwortlicher.Nullable = False
        Me.cmbVerantwortlicher.Size = New System.Drawing.Size(78, 19)
        Me.cmbVerantwortlicher.TabIndex = 1
        Me.cmbVerantwortlicher.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'txtNeu
        Me.txtNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNeu.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtNeu.Enabled = False
        Me.txtNeu.Location = New System.Drawing.Point(733, 318)
        Me.txtNeu.MaxLength = 40
        Me.txtNeu.Name = "txtNeu"
        Me.txtNeu.Size = New System.Drawing.Size(32, 19)
        Me.txtNeu.TabIndex = 29
        'Label5
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(642, 317)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 20)
        Me.Label5.TabIndex = 283
        Me.Label5.Text = "Status"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'PanelInfo
        Me.PanelInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelInfo.Controls.Add(Me.lblProInfo)
        Me.PanelInfo.Location = New System.Drawing.Point(800, 18)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(264, 319)
        Me.PanelInfo.TabIndex = 281
        'lblProInfo
        Me.lblProInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblProInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblProInfo.Location = New System.Drawing.Point(3, 3)
        Me.lblProInfo.Name = "lblProInfo"
        Me.lblProInfo.Size = New System.Drawing.Size(256, 247)
        Me.lblProInfo.TabIndex = 154
        Me.lblProInfo.TabStop = False
        'uneAusbAnzTage
        Me.uneAusbAnzTage.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneAusbAnzTage.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAusbAnzTage.Location = New System.Drawing.Point(699, 169)
        Me.uneAusbAnzTage.MaskInput = "{LOC}-nnnn"
        Me.uneAusbAnzTage.Name = "uneAusbAnzTage"
        Me.uneAusbAnzTage.NullText = "0"
        Me.uneAusbAnzTage.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAusbAnzTage.Size = New System.Drawing.Size(68, 19)
        Me.uneAusbAnzTage.TabIndex = 25
        Me.uneAusbAnzTage.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        'lbAusbAnzTage
        Me.lbAusbAnzTage.Location = New System.Drawing.Point(552, 168)
        Me.lbAusbAnzTage.Name = "lbAusbAnzTage"
        Me.lbAusbAnzTage.Size = New System.Drawing.Size(153, 20)
        Me.lbAusbAnzTage.TabIndex = 280
        Me.lbAusbAnzTage.Text = "Tage nach erledigt anzeigen"
        Me.lbAusbAnzTage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lbPrioritaet
        Me.lbPrioritaet.Location = New System.Drawing.Point(642, 93)
        Me.lbPrioritaet.Name = "lbPrioritaet"
        Me.lbPrioritaet.Size = New System.Drawing.Size(56, 20)
        Me.lbPrioritaet.TabIndex = 278
        Me.lbPrioritaet.Text = "Priorität"
        Me.lbPrioritaet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'cmbPrioritaet
        Me.cmbPrioritaet.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbPrioritaet.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbPrioritaet.HasMRUList = True
        Me.cmbPrioritaet.LimitToList = True
        Me.cmbPrioritaet.Location = New System.Drawing.Point(699, 93)
        Me.cmbPrioritaet.MaxLength = 50
        Me.cmbPrioritaet.Name = "cmbPrioritaet"
        Me.cmbPrioritaet.Size = New System.Drawing.Size(68, 19)
        Me.cmbPrioritaet.TabIndex = 13
        Me.cmbPrioritaet.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'txtUpdatedBy
        Me.txtUpdatedBy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtUpdatedBy.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtUpdatedBy.Enabled = False
        Me.txtUpdatedBy.Location = New System.Drawing.Point(494, 318)
        Me.txtUpdatedBy.MaxLength = 40
        Me.txtUpdatedBy.Name = "txtUpdatedBy"
        Me.txtUpdatedBy.Size = New System.Drawing.Size(85, 19)
        Me.txtUpdatedBy.TabIndex = 29
        'Label2
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(411, 317)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 20)
        Me.Label2.TabIndex = 274
        Me.Label2.Text = "geändert von"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label1
        Me.Label1.Location = New System.Drawing.Point(8, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 20)
        Me.Label1.TabIndex = 273
        Me.Label1.Text = "Sachbearbeiter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'cmbSachbearbeiter
        Me.cmbSachbearbeiter.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbSachbearbeiter.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbSachbearbeiter.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbSachbearbeiter.HasMRUList = True
        ValueListItem46.DataValue = "ValueListItem0"
        ValueListItem46.DisplayText = "1"
        ValueListItem47.DataValue = "ValueListItem1"
        ValueListItem47.DisplayText = "2"
        ValueListItem48.DataValue = "ValueListItem2"
        ValueListItem48.DisplayText = "3"
        ValueListItem49.DataValue = "ValueListItem3"
        ValueListItem49.DisplayText = "4"
        ValueListItem50.DataValue = "ValueListItem4"
        ValueListItem50.DisplayText = "5"
        ValueListItem51.DataValue = "ValueListItem5"
        ValueListItem51.DisplayText = "6"
        ValueListItem52.DataValue = "ValueListItem6"
        ValueListItem52.DisplayText = "7"
        ValueListItem53.DataValue = "ValueListItem7"
        ValueListItem53.DisplayText = "8"
        ValueListItem54.DataValue = "ValueListItem8"
        ValueListItem54.DisplayText = "9"
        Me.cmbSachbearbeiter.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem46, ValueListItem47, ValueListItem48, ValueListItem49, ValueListItem50, ValueListItem51, ValueListItem52, ValueListItem53, ValueListItem54})
        Me.cmbSachbearbeiter.LimitToList = True
        Me.cmbSachbearbeiter.Location = New System.Drawing.Point(147, 17)
        Me.cmbSachbearbeiter.MaxLength = 10
        Me.cmbSachbearbeiter.Name = "cmbSachbearbeiter"
        Me.cmbSachbearbeiter.Nullable = False
        Me.cmbSachbearbeiter.Size = New System.Drawing.Size(78, 19)
        Me.cmbSachbearbeiter.TabIndex = 0
        Me.cmbSachbearbeiter.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'cmbEingangBis
        Me.cmbEingangBis.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbEingangBis.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbEingangBis.HasMRUList = True
        Me.cmbEingangBis.LimitToList = True
        Me.cmbEingangBis.Location = New System.Drawing.Point(394, 94)
        Me.cmbEingangBis.MaxLength = 50
        Me.cmbEingangBis.Name = "cmbEingangBis"
        Me.cmbEingangBis.Size = New System.Drawing.Size(85, 19)
        Me.cmbEingangBis.TabIndex = 11
        Me.cmbEingangBis.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'lbErfasstBis
        Me.lbErfasstBis.Location = New System.Drawing.Point(309, 118)
        Me.lbErfasstBis.Name = "lbErfasstBis"
        Me.lbErfasstBis.Size = New System.Drawing.Size(77, 20)
        Me.lbErfasstBis.TabIndex = 269
        Me.lbErfasstBis.Text = "Erfasst bis"
        Me.lbErfasstBis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'cmbErfasstBis
        Me.cmbErfasstBis.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbErfasstBis.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbErfasstBis.HasMRUList = True
        Me.cmbErfasstBis.LimitToList = True
        Me.cmbErfasstBis.Location = New System.Drawing.Point(394, 119)
        Me.cmbErfasstBis.MaxLength = 50
        Me.cmbErfasstBis.Name = "cmbErfasstBis"
        Me.cmbErfasstBis.Size = New System.Drawing.Size(85, 19)
        Me.cmbErfasstBis.TabIndex = 16
        Me.cmbErfasstBis.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'dtpDatErfasst
        Me.dtpDatErfasst.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpDatErfasst.Location = New System.Drawing.Point(146, 119)
        Me.dtpDatErfasst.Name = "dtpDatErfasst"
        Me.dtpDatErfasst.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpDatErfasst.Size = New System.Drawing.Size(85, 19)
        Me.dtpDatErfasst.TabIndex = 14
        Me.dtpDatErfasst.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'lbDatErfasst
        Me.lbDatErfasst.Location = New System.Drawing.Point(8, 118)
        Me.lbDatErfasst.Name = "lbDatErfasst"
        Me.lbDatErfasst.Size = New System.Drawing.Size(142, 20)
        Me.lbDatErfasst.TabIndex = 267
        Me.lbDatErfasst.Text = "Erfassung abgeschlossen"
        Me.lbDatErfasst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lbWiederholungMte
        Me.lbWiederholungMte.Location = New System.Drawing.Point(748, 118)
        Me.lbWiederholungMte.Name = "lbWiederholungMte"
        Me.lbWiederholungMte.Size = New System.Drawing.Size(32, 20)
        Me.lbWiederholungMte.TabIndex = 265
        Me.lbWiederholungMte.Text = "Mte"
        Me.lbWiederholungMte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'dtpDatMut
        Me.dtpDatMut.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpDatMut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtpDatMut.Enabled = False
        Me.dtpDatMut.Location = New System.Drawing.Point(320, 318)
        Me.dtpDatMut.Name = "dtpDatMut"
        Me.dtpDatMut.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpDatMut.Size = New System.Drawing.Size(85, 19)
        Me.dtpDatMut.TabIndex = 29
        Me.dtpDatMut.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'Label9
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.Location = New System.Drawing.Point(238, 317)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 20)
        Me.Label9.TabIndex = 264
        Me.Label9.Text = "geändert am"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'dtpDatNeu
        Me.dtpDatNeu.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpDatNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtpDatNeu.Enabled = False
        Me.dtpDatNeu.Location = New System.Drawing.Point(146, 318)
        Me.dtpDatNeu.Name = "dtpDatNeu"
        Me.dtpDatNeu.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpDatNeu.Size = New System.Drawing.Size(85, 19)
        Me.dtpDatNeu.TabIndex = 28
        Me.dtpDatNeu.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'Label8
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.Location = New System.Drawing.Point(8, 317)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 20)
        Me.Label8.TabIndex = 262
        Me.Label8.Text = "erstellt am"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'dtpDatErledigt
        Me.dtpDatErledigt.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpDatErledigt.Enabled = False
        Me.dtpDatErledigt.Location = New System.Drawing.Point(146, 169)
        Me.dtpDatErledigt.Name = "dtpDatErledigt"
        Me.dtpDatErledigt.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpDatErledigt.Size = New System.Drawing.Size(85, 19)
        Me.dtpDatErledigt.TabIndex = 21
        Me.dtpDatErledigt.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'lbDatErledigt
        Me.lbDatErledigt.Location = New System.Drawing.Point(8, 169)
        Me.lbDatErledigt.Name = "lbDatErledigt"
        Me.lbDatErledigt.Size = New System.Drawing.Size(116, 20)
        Me.lbDatErledigt.TabIndex = 260
        Me.lbDatErledigt.Text = "Pendenz erledigt"
        Me.lbDatErledigt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'dtpDatFrist
        Me.dtpDatFrist.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpDatFrist.Location = New System.Drawing.Point(146, 144)
        Me.dtpDatFrist.Name = "dtpDatFrist"
        Me.dtpDatFrist.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpDatFrist.Size = New System.Drawing.Size(85, 19)
        Me.dtpDatFrist.TabIndex = 18
        Me.dtpDatFrist.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'lbDatFrist
        Me.lbDatFrist.Location = New System.Drawing.Point(8, 143)
        Me.lbDatFrist.Name = "lbDatFrist"
        Me.lbDatFrist.Size = New System.Drawing.Size(77, 20)
        Me.lbDatFrist.TabIndex = 258
        Me.lbDatFrist.Text = "Frist"
        Me.lbDatFrist.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'uneFallNr
        Me.uneFallNr.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneFallNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFallNr.Location = New System.Drawing.Point(699, 69)
        Me.uneFallNr.MaskInput = "{LOC}-nnnn"
        Me.uneFallNr.Name = "uneFallNr"
        Me.uneFallNr.NullText = "0"
        Me.uneFallNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneFallNr.Size = New System.Drawing.Size(68, 19)
        Me.uneFallNr.TabIndex = 8
        Me.uneFallNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        'lbFallNr
        Me.lbFallNr.Location = New System.Drawing.Point(642, 68)
        Me.lbFallNr.Name = "lbFallNr"
        Me.lbFallNr.Size = New System.Drawing.Size(49, 20)
        Me.lbFallNr.TabIndex = 255
        Me.lbFallNr.Text = "Fall-Nr."
        Me.lbFallNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lbBezeichnung
        Me.lbBezeichnung.Location = New System.Drawing.Point(8, 254)
        Me.lbBezeichnung.Name = "lbBezeichnung"
        Me.lbBezeichnung.Size = New System.Drawing.Size(88, 20)
        Me.lbBezeichnung.TabIndex = 254
        Me.lbBezeichnung.Text = "Bemerkungen"
        Me.lbBezeichnung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'cmbArt
        Me.cmbArt.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbArt.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbArt.HasMRUList = True
        Me.cmbArt.LimitToList = True
        Me.cmbArt.Location = New System.Drawing.Point(146, 69)
        Me.cmbArt.MaxLength = 30
        Me.cmbArt.Name = "cmbArt"
        Me.cmbArt.Size = New System.Drawing.Size(333, 19)
        Me.cmbArt.TabIndex = 6
        Me.cmbArt.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'Label3
        Me.Label3.Location = New System.Drawing.Point(8, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 20)
        Me.Label3.TabIndex = 251
        Me.Label3.Text = "Pendenz-Art"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'uneJahr
        Me.uneJahr.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneJahr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneJahr.Location = New System.Drawing.Point(555, 69)
        Me.uneJahr.MaskInput = "{LOC}-nnnn"
        Me.uneJahr.Name = "uneJahr"
        Me.uneJahr.NullText = "0"
        Me.uneJahr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneJahr.Size = New System.Drawing.Size(68, 19)
        Me.uneJahr.TabIndex = 7
        Me.uneJahr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        'cmbProjekteNummer
        Me.cmbProjekteNummer.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbProjekteNummer.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteNummer.HasMRUList = True
        Me.cmbProjekteNummer.LimitToList = True
        Me.cmbProjekteNummer.Location = New System.Drawing.Point(555, 44)
        Me.cmbProjekteNummer.MaxLength = 50
        Me.cmbProjekteNummer.Name = "cmbProjekteNummer"
        Me.cmbProjekteNummer.Size = New System.Drawing.Size(143, 19)
        Me.cmbProjekteNummer.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteNummer.TabIndex = 105
        Me.cmbProjekteNummer.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'cmbProjekteCode
        Me.cmbProjekteCode.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbProjekteCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteCode.HasMRUList = True
        Me.cmbProjekteCode.Location = New System.Drawing.Point(146, 44)
        Me.cmbProjekteCode.MaxLength = 50
        Me.cmbProjekteCode.MaxMRUItems = 8
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.Size = New System.Drawing.Size(333, 19)
        Me.cmbProjekteCode.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteCode.TabIndex = 4
        Me.cmbProjekteCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'uneWiederholung
        Me.uneWiederholung.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneWiederholung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneWiederholung.Location = New System.Drawing.Point(699, 119)
        Me.uneWiederholung.MaskInput = "{LOC}-nnnn"
        Me.uneWiederholung.Name = "uneWiederholung"
        Me.uneWiederholung.NullText = "0"
        Me.uneWiederholung.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneWiederholung.Size = New System.Drawing.Size(43, 19)
        Me.uneWiederholung.TabIndex = 17
        Me.uneWiederholung.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        'dtpDatEingang
        Me.dtpDatEingang.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpDatEingang.Location = New System.Drawing.Point(146, 94)
        Me.dtpDatEingang.Name = "dtpDatEingang"
        Me.dtpDatEingang.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpDatEingang.Size = New System.Drawing.Size(85, 19)
        Me.dtpDatEingang.TabIndex = 9
        Me.dtpDatEingang.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        'lbWiederholung
        Me.lbWiederholung.Location = New System.Drawing.Point(552, 118)
        Me.lbWiederholung.Name = "lbWiederholung"
        Me.lbWiederholung.Size = New System.Drawing.Size(114, 20)
        Me.lbWiederholung.TabIndex = 231
        Me.lbWiederholung.Text = "Wiederholung alle "
        Me.lbWiederholung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lbJahr
        Me.lbJahr.Location = New System.Drawing.Point(486, 67)
        Me.lbJahr.Name = "lbJahr"
        Me.lbJahr.Size = New System.Drawing.Size(31, 20)
        Me.lbJahr.TabIndex = 230
        Me.lbJahr.Text = "Jahr"
        Me.lbJahr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblProjektNr
        Me.lblProjektNr.Location = New System.Drawing.Point(486, 43)
        Me.lblProjektNr.Name = "lblProjektNr"
        Me.lblProjektNr.Size = New System.Drawing.Size(75, 20)
        Me.lblProjektNr.TabIndex = 225
        Me.lblProjektNr.Text = "Projekt-Nr."
        Me.lblProjektNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblProjekt
        Me.lblProjekt.Location = New System.Drawing.Point(8, 43)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(102, 20)
        Me.lblProjekt.TabIndex = 213
        Me.lblProjekt.Text = "Projekt"
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lbDatEingang
        Me.lbDatEingang.Location = New System.Drawing.Point(8, 93)
        Me.lbDatEingang.Name = "lbDatEingang"
        Me.lbDatEingang.Size = New System.Drawing.Size(142, 20)
        Me.lbDatEingang.TabIndex = 33
        Me.lbDatEingang.Text = "Eingang Unterlagen kompl."
        Me.lbDatEingang.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lbEingangBis
        Me.lbEingangBis.Location = New System.Drawing.Point(266, 93)
        Me.lbEingangBis.Name = "lbEingangBis"
        Me.lbEingangBis.Size = New System.Drawing.Size(134, 20)
        Me.lbEingangBis.TabIndex = 271
        Me.lbEingangBis.Text = "Eingang Unterlagen bis"
        Me.lbEingangBis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'UltraSpellChecker
        Me.UltraSpellChecker.ContainingControl = Me
        Me.UltraSpellChecker.Dictionary = ""
        Me.UltraSpellChecker.Mode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.Manual
        Me.UltraSpellChecker.SpellOptions.LanguageParser = Infragistics.Win.UltraWinSpellChecker.LanguageType.German
        Me.UltraSpellChecker.UserDictionary = ""
        'frmRapportePendenzenListe
        Me.AcceptButton = Me.btnNeuSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit1
        Me.ClientSize = New System.Drawing.Size(1098, 730)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnNeuSave)
        Me.Controls.Add(Me.PanelBearbeiten)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 740)
        Me.Name = "frmRapportePendenzenListe"
        Me.Text = "Pendenzenliste"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.cmTop.ResumeLayout(False)
        CType(Me.cmbWelchePendenzen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFensterPendenzenAus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbKurzzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.cmbWelchePendenzen2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjektNummerSuche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjektCodeSuche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.cmbWelchePendenzen3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelBearbeiten.ResumeLayout(False)
        Me.PanelBearbeiten.PerformLayout()
        CType(Me.uneDauer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDatFristIntern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbgelesen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzeigeTageVorher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneProzentErledigt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVerantwortlicher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNeu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInfo.ResumeLayout(False)
        CType(Me.uneAusbAnzTage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPrioritaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUpdatedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSachbearbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEingangBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbErfasstBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDatErfasst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDatMut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDatNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDatErledigt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDatFrist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFallNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneWiederholung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDatEingang, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraSpellChecker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
