Partial Class mdiSIEMI
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiSIEMI))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuDatei = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFirmaBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFirmaOeffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFirmaSichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStammdaten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdressen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMitarbeiter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProjekte = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLeistungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbteilungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBanken = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOrte = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLaender = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBenutzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPendenzarten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRapporte = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRapporteBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRapporteKopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRapporteStdAnp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRapporteLstAnp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRapporteLstCodeAnp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRapporteProAnp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRapportePendenzenliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakturen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakFak = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakAko = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakBea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakZah1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakZah = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakZahESR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakExpFibu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakExpDebi = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFakExpFibuZah = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakZur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAuswertungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusDat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusDatFirma = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusSta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaAdressen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaAdr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaAdrGru = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaDok = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaMitarbeiter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaMit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaSoll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaProjekte = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaPro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaProGru = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaLeistungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaLei = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaMWST = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaText = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaWaehrung = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaLstGruppen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaBenutzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaBen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStaZugriff = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAusStaPendenzArten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusRap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusRapMit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusRapPro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusRapLei = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusRapArbU = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusRapArbD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusRapSpesen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAusPendenzenListe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusFak = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusFakUeO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusFakDetO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusFakUeF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusFakDetF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusFakMahn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAusArb = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusArbMit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusArbPro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusArbGesamt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStuMit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusStuPro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusSollIst = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAusUms = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAusLogin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtAdrExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtAdrImp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExtOutSync = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExtAdmin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHilfeStarten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOnlineHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tblQuit = New System.Windows.Forms.ToolStripButton()
        Me.tblOeffnen = New System.Windows.Forms.ToolStripButton()
        Me.tblAdressen = New System.Windows.Forms.ToolStripButton()
        Me.tblMitarbeiter = New System.Windows.Forms.ToolStripButton()
        Me.tblProjekte = New System.Windows.Forms.ToolStripButton()
        Me.tblLeistungen = New System.Windows.Forms.ToolStripButton()
        Me.tblRapport = New System.Windows.Forms.ToolStripButton()
        Me.tblFakturieren = New System.Windows.Forms.ToolStripButton()
        Me.tblFakturen = New System.Windows.Forms.ToolStripButton()
        Me.tblZahlungen = New System.Windows.Forms.ToolStripButton()
        Me.tblPendenzen = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tblUpdate = New System.Windows.Forms.ToolStripButton()
        Me.mnu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        '
        'mnu1
        '
        Me.mnu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatei, Me.mnuStammdaten, Me.mnuRapporte, Me.mnuFakturen, Me.mnuAuswertungen, Me.mnuExtras, Me.mnuHilfe})
        Me.mnu1.Location = New System.Drawing.Point(0, 0)
        Me.mnu1.Name = "mnu1"
        Me.mnu1.Size = New System.Drawing.Size(942, 24)
        Me.mnu1.TabIndex = 5
        Me.mnu1.Text = "MenuStrip1"
        '
        'mnuDatei
        '
        Me.mnuDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFirmaBearbeiten, Me.mnuFirmaOeffnen, Me.mnuFirmaSichern, Me.ToolStripMenuItem1, Me.mnuBeenden})
        Me.mnuDatei.Name = "mnuDatei"
        Me.mnuDatei.Size = New System.Drawing.Size(46, 20)
        Me.mnuDatei.Text = "&Datei"
        '
        'mnuFirmaBearbeiten
        '
        Me.mnuFirmaBearbeiten.Name = "mnuFirmaBearbeiten"
        Me.mnuFirmaBearbeiten.Size = New System.Drawing.Size(163, 22)
        Me.mnuFirmaBearbeiten.Text = "&Firma bearbeiten"
        '
        'mnuFirmaOeffnen
        '
        Me.mnuFirmaOeffnen.Name = "mnuFirmaOeffnen"
        Me.mnuFirmaOeffnen.Size = New System.Drawing.Size(163, 22)
        Me.mnuFirmaOeffnen.Text = "Firma &öffnen"
        '
        'mnuFirmaSichern
        '
        Me.mnuFirmaSichern.Name = "mnuFirmaSichern"
        Me.mnuFirmaSichern.Size = New System.Drawing.Size(163, 22)
        Me.mnuFirmaSichern.Text = "Firma &sichern"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(160, 6)
        '
        'mnuBeenden
        '
        Me.mnuBeenden.Name = "mnuBeenden"
        Me.mnuBeenden.Size = New System.Drawing.Size(163, 22)
        Me.mnuBeenden.Text = "&Beenden"
        '
        'mnuStammdaten
        '
        Me.mnuStammdaten.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAdressen, Me.mnuMitarbeiter, Me.mnuProjekte, Me.mnuLeistungen, Me.mnuAbteilungen, Me.mnuBanken, Me.mnuOrte, Me.mnuLaender, Me.mnuBenutzer, Me.ToolStripMenuItem6, Me.mnuPendenzarten})
        Me.mnuStammdaten.Name = "mnuStammdaten"
        Me.mnuStammdaten.Size = New System.Drawing.Size(87, 20)
        Me.mnuStammdaten.Text = "&Stammdaten"
        '
        'mnuAdressen
        '
        Me.mnuAdressen.Name = "mnuAdressen"
        Me.mnuAdressen.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuAdressen.Size = New System.Drawing.Size(151, 22)
        Me.mnuAdressen.Text = "&Adressen"
        '
        'mnuMitarbeiter
        '
        Me.mnuMitarbeiter.Name = "mnuMitarbeiter"
        Me.mnuMitarbeiter.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuMitarbeiter.Size = New System.Drawing.Size(151, 22)
        Me.mnuMitarbeiter.Text = "&Mitarbeiter"
        '
        'mnuProjekte
        '
        Me.mnuProjekte.Name = "mnuProjekte"
        Me.mnuProjekte.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuProjekte.Size = New System.Drawing.Size(151, 22)
        Me.mnuProjekte.Text = "&Projekte"
        '
        'mnuLeistungen
        '
        Me.mnuLeistungen.Name = "mnuLeistungen"
        Me.mnuLeistungen.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuLeistungen.Size = New System.Drawing.Size(151, 22)
        Me.mnuLeistungen.Text = "&Leistungen"
        '
        'mnuAbteilungen
        '
        Me.mnuAbteilungen.Name = "mnuAbteilungen"
        Me.mnuAbteilungen.Size = New System.Drawing.Size(151, 22)
        Me.mnuAbteilungen.Text = "Ab&teilungen"
        '
        'mnuBanken
        '
        Me.mnuBanken.Name = "mnuBanken"
        Me.mnuBanken.Size = New System.Drawing.Size(151, 22)
        Me.mnuBanken.Text = "Ban&ken"
        '
        'mnuOrte
        '
        Me.mnuOrte.Name = "mnuOrte"
        Me.mnuOrte.Size = New System.Drawing.Size(151, 22)
        Me.mnuOrte.Text = "&Orte"
        '
        'mnuLaender
        '
        Me.mnuLaender.Name = "mnuLaender"
        Me.mnuLaender.Size = New System.Drawing.Size(151, 22)
        Me.mnuLaender.Text = "L&änder"
        '
        'mnuBenutzer
        '
        Me.mnuBenutzer.Name = "mnuBenutzer"
        Me.mnuBenutzer.Size = New System.Drawing.Size(151, 22)
        Me.mnuBenutzer.Text = "&Benutzer"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(148, 6)
        '
        'mnuPendenzarten
        '
        Me.mnuPendenzarten.Name = "mnuPendenzarten"
        Me.mnuPendenzarten.Size = New System.Drawing.Size(151, 22)
        Me.mnuPendenzarten.Text = "P&endenzarten"
        '
        'mnuRapporte
        '
        Me.mnuRapporte.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRapporteBearbeiten, Me.mnuRapporteKopieren, Me.mnuRapporteStdAnp, Me.mnuRapporteLstAnp, Me.mnuRapporteLstCodeAnp, Me.mnuRapporteProAnp, Me.ToolStripMenuItem7, Me.mnuRapportePendenzenliste})
        Me.mnuRapporte.Name = "mnuRapporte"
        Me.mnuRapporte.Size = New System.Drawing.Size(67, 20)
        Me.mnuRapporte.Text = "&Rapporte"
        '
        'mnuRapporteBearbeiten
        '
        Me.mnuRapporteBearbeiten.Name = "mnuRapporteBearbeiten"
        Me.mnuRapporteBearbeiten.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuRapporteBearbeiten.Size = New System.Drawing.Size(209, 22)
        Me.mnuRapporteBearbeiten.Text = "&Rapporte bearbeiten"
        '
        'mnuRapporteKopieren
        '
        Me.mnuRapporteKopieren.Name = "mnuRapporteKopieren"
        Me.mnuRapporteKopieren.Size = New System.Drawing.Size(209, 22)
        Me.mnuRapporteKopieren.Text = "Rapporte &kopieren"
        '
        'mnuRapporteStdAnp
        '
        Me.mnuRapporteStdAnp.Name = "mnuRapporteStdAnp"
        Me.mnuRapporteStdAnp.Size = New System.Drawing.Size(209, 22)
        Me.mnuRapporteStdAnp.Text = "&Stundenansätze anpassen"
        '
        'mnuRapporteLstAnp
        '
        Me.mnuRapporteLstAnp.Name = "mnuRapporteLstAnp"
        Me.mnuRapporteLstAnp.Size = New System.Drawing.Size(209, 22)
        Me.mnuRapporteLstAnp.Text = "&Leistungsfaktor anpassen"
        '
        'mnuRapporteLstCodeAnp
        '
        Me.mnuRapporteLstCodeAnp.Name = "mnuRapporteLstCodeAnp"
        Me.mnuRapporteLstCodeAnp.Size = New System.Drawing.Size(209, 22)
        Me.mnuRapporteLstCodeAnp.Text = "Leistungs&code anpassen"
        '
        'mnuRapporteProAnp
        '
        Me.mnuRapporteProAnp.Name = "mnuRapporteProAnp"
        Me.mnuRapporteProAnp.Size = New System.Drawing.Size(209, 22)
        Me.mnuRapporteProAnp.Text = "Projekt&daten verschieben"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(206, 6)
        '
        'mnuRapportePendenzenliste
        '
        Me.mnuRapportePendenzenliste.Name = "mnuRapportePendenzenliste"
        Me.mnuRapportePendenzenliste.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuRapportePendenzenliste.Size = New System.Drawing.Size(209, 22)
        Me.mnuRapportePendenzenliste.Text = "&Pendenzenliste"
        '
        'mnuFakturen
        '
        Me.mnuFakturen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFakFak, Me.mnuFakAko, Me.mnuFakBea, Me.mnuFakZah1, Me.mnuFakExp, Me.mnuFakZur, Me.mnuFakDel})
        Me.mnuFakturen.Name = "mnuFakturen"
        Me.mnuFakturen.Size = New System.Drawing.Size(65, 20)
        Me.mnuFakturen.Text = "&Fakturen"
        '
        'mnuFakFak
        '
        Me.mnuFakFak.Name = "mnuFakFak"
        Me.mnuFakFak.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuFakFak.Size = New System.Drawing.Size(198, 22)
        Me.mnuFakFak.Text = "&Fakturieren"
        '
        'mnuFakAko
        '
        Me.mnuFakAko.Name = "mnuFakAko"
        Me.mnuFakAko.Size = New System.Drawing.Size(198, 22)
        Me.mnuFakAko.Text = "&Akontofakturen"
        '
        'mnuFakBea
        '
        Me.mnuFakBea.Name = "mnuFakBea"
        Me.mnuFakBea.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuFakBea.Size = New System.Drawing.Size(198, 22)
        Me.mnuFakBea.Text = "Fakturen &bearbeiten"
        '
        'mnuFakZah1
        '
        Me.mnuFakZah1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFakZah, Me.mnuFakZahESR})
        Me.mnuFakZah1.Name = "mnuFakZah1"
        Me.mnuFakZah1.Size = New System.Drawing.Size(198, 22)
        Me.mnuFakZah1.Text = "&Zahlungen erfassen"
        '
        'mnuFakZah
        '
        Me.mnuFakZah.Name = "mnuFakZah"
        Me.mnuFakZah.Size = New System.Drawing.Size(190, 22)
        Me.mnuFakZah.Text = "Zahlungen &bearbeiten"
        '
        'mnuFakZahESR
        '
        Me.mnuFakZahESR.Name = "mnuFakZahESR"
        Me.mnuFakZahESR.Size = New System.Drawing.Size(190, 22)
        Me.mnuFakZahESR.Text = "&ESR-Datei einlesen"
        '
        'mnuFakExp
        '
        Me.mnuFakExp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFakExpFibu, Me.mnuFakExpDebi, Me.ToolStripMenuItem2, Me.mnuFakExpFibuZah})
        Me.mnuFakExp.Name = "mnuFakExp"
        Me.mnuFakExp.Size = New System.Drawing.Size(198, 22)
        Me.mnuFakExp.Text = "E&xport Buchhaltung"
        '
        'mnuFakExpFibu
        '
        Me.mnuFakExpFibu.Name = "mnuFakExpFibu"
        Me.mnuFakExpFibu.Size = New System.Drawing.Size(215, 22)
        Me.mnuFakExpFibu.Text = "Leistungen in &Fibu buchen"
        '
        'mnuFakExpDebi
        '
        Me.mnuFakExpDebi.Name = "mnuFakExpDebi"
        Me.mnuFakExpDebi.Size = New System.Drawing.Size(215, 22)
        Me.mnuFakExpDebi.Text = "Leistungen in &Debi buchen"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(212, 6)
        '
        'mnuFakExpFibuZah
        '
        Me.mnuFakExpFibuZah.Name = "mnuFakExpFibuZah"
        Me.mnuFakExpFibuZah.Size = New System.Drawing.Size(215, 22)
        Me.mnuFakExpFibuZah.Text = "&Zahlungen in Fibu buchen"
        '
        'mnuFakZur
        '
        Me.mnuFakZur.Name = "mnuFakZur"
        Me.mnuFakZur.Size = New System.Drawing.Size(198, 22)
        Me.mnuFakZur.Text = "Fakturen &zurückstellen"
        '
        'mnuFakDel
        '
        Me.mnuFakDel.Name = "mnuFakDel"
        Me.mnuFakDel.Size = New System.Drawing.Size(198, 22)
        Me.mnuFakDel.Text = "Fakturen &löschen"
        '
        'mnuAuswertungen
        '
        Me.mnuAuswertungen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusDat, Me.mnuAusSta, Me.mnuAusRap, Me.mnuAusFak, Me.ToolStripMenuItem4, Me.mnuAusArb, Me.mnuAusStu, Me.mnuAusSollIst, Me.mnuAusUms, Me.ToolStripMenuItem5, Me.mnuAusLogin})
        Me.mnuAuswertungen.Name = "mnuAuswertungen"
        Me.mnuAuswertungen.Size = New System.Drawing.Size(96, 20)
        Me.mnuAuswertungen.Text = "&Auswertungen"
        '
        'mnuAusDat
        '
        Me.mnuAusDat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusDatFirma})
        Me.mnuAusDat.Name = "mnuAusDat"
        Me.mnuAusDat.Size = New System.Drawing.Size(165, 22)
        Me.mnuAusDat.Text = "&Datei"
        '
        'mnuAusDatFirma
        '
        Me.mnuAusDatFirma.Name = "mnuAusDatFirma"
        Me.mnuAusDatFirma.Size = New System.Drawing.Size(104, 22)
        Me.mnuAusDatFirma.Text = "&Firma"
        '
        'mnuAusSta
        '
        Me.mnuAusSta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusStaAdressen, Me.mnuAusStaMitarbeiter, Me.mnuAusStaProjekte, Me.mnuAusStaLeistungen, Me.mnuAusStaBenutzer, Me.ToolStripMenuItem9, Me.mnuAusStaPendenzArten})
        Me.mnuAusSta.Name = "mnuAusSta"
        Me.mnuAusSta.Size = New System.Drawing.Size(165, 22)
        Me.mnuAusSta.Text = "&Stammdaten"
        '
        'mnuAusStaAdressen
        '
        Me.mnuAusStaAdressen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusStaAdr, Me.mnuAusStaAdrGru, Me.mnuAusStaDok})
        Me.mnuAusStaAdressen.Name = "mnuAusStaAdressen"
        Me.mnuAusStaAdressen.Size = New System.Drawing.Size(146, 22)
        Me.mnuAusStaAdressen.Text = "&Adressen"
        '
        'mnuAusStaAdr
        '
        Me.mnuAusStaAdr.Name = "mnuAusStaAdr"
        Me.mnuAusStaAdr.Size = New System.Drawing.Size(154, 22)
        Me.mnuAusStaAdr.Text = "&Adressen"
        '
        'mnuAusStaAdrGru
        '
        Me.mnuAusStaAdrGru.Name = "mnuAusStaAdrGru"
        Me.mnuAusStaAdrGru.Size = New System.Drawing.Size(154, 22)
        Me.mnuAusStaAdrGru.Text = "Adress&gruppen"
        '
        'mnuAusStaDok
        '
        Me.mnuAusStaDok.Name = "mnuAusStaDok"
        Me.mnuAusStaDok.Size = New System.Drawing.Size(154, 22)
        Me.mnuAusStaDok.Text = "&Dokumente"
        '
        'mnuAusStaMitarbeiter
        '
        Me.mnuAusStaMitarbeiter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusStaMit, Me.mnuAusStaSoll})
        Me.mnuAusStaMitarbeiter.Name = "mnuAusStaMitarbeiter"
        Me.mnuAusStaMitarbeiter.Size = New System.Drawing.Size(146, 22)
        Me.mnuAusStaMitarbeiter.Text = "&Mitarbeiter"
        '
        'mnuAusStaMit
        '
        Me.mnuAusStaMit.Name = "mnuAusStaMit"
        Me.mnuAusStaMit.Size = New System.Drawing.Size(132, 22)
        Me.mnuAusStaMit.Text = "&Mitarbeiter"
        '
        'mnuAusStaSoll
        '
        Me.mnuAusStaSoll.Name = "mnuAusStaSoll"
        Me.mnuAusStaSoll.Size = New System.Drawing.Size(132, 22)
        Me.mnuAusStaSoll.Text = "&Sollzeiten"
        '
        'mnuAusStaProjekte
        '
        Me.mnuAusStaProjekte.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusStaPro, Me.mnuAusStaProGru})
        Me.mnuAusStaProjekte.Name = "mnuAusStaProjekte"
        Me.mnuAusStaProjekte.Size = New System.Drawing.Size(146, 22)
        Me.mnuAusStaProjekte.Text = "&Projekte"
        '
        'mnuAusStaPro
        '
        Me.mnuAusStaPro.Name = "mnuAusStaPro"
        Me.mnuAusStaPro.Size = New System.Drawing.Size(156, 22)
        Me.mnuAusStaPro.Text = "&Projekte"
        '
        'mnuAusStaProGru
        '
        Me.mnuAusStaProGru.Name = "mnuAusStaProGru"
        Me.mnuAusStaProGru.Size = New System.Drawing.Size(156, 22)
        Me.mnuAusStaProGru.Text = "Projekt&gruppen"
        '
        'mnuAusStaLeistungen
        '
        Me.mnuAusStaLeistungen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusStaLei, Me.mnuAusStaMWST, Me.mnuAusStaText, Me.mnuAusStaWaehrung, Me.mnuAusStaLstGruppen})
        Me.mnuAusStaLeistungen.Name = "mnuAusStaLeistungen"
        Me.mnuAusStaLeistungen.Size = New System.Drawing.Size(146, 22)
        Me.mnuAusStaLeistungen.Text = "&Leistungen"
        '
        'mnuAusStaLei
        '
        Me.mnuAusStaLei.Name = "mnuAusStaLei"
        Me.mnuAusStaLei.Size = New System.Drawing.Size(169, 22)
        Me.mnuAusStaLei.Text = "&Leistungen"
        '
        'mnuAusStaMWST
        '
        Me.mnuAusStaMWST.Name = "mnuAusStaMWST"
        Me.mnuAusStaMWST.Size = New System.Drawing.Size(169, 22)
        Me.mnuAusStaMWST.Text = "&MWST-Code"
        '
        'mnuAusStaText
        '
        Me.mnuAusStaText.Name = "mnuAusStaText"
        Me.mnuAusStaText.Size = New System.Drawing.Size(169, 22)
        Me.mnuAusStaText.Text = "&Textkonserven"
        '
        'mnuAusStaWaehrung
        '
        Me.mnuAusStaWaehrung.Name = "mnuAusStaWaehrung"
        Me.mnuAusStaWaehrung.Size = New System.Drawing.Size(169, 22)
        Me.mnuAusStaWaehrung.Text = "&Währungen"
        '
        'mnuAusStaLstGruppen
        '
        Me.mnuAusStaLstGruppen.Name = "mnuAusStaLstGruppen"
        Me.mnuAusStaLstGruppen.Size = New System.Drawing.Size(169, 22)
        Me.mnuAusStaLstGruppen.Text = "Leistungs&gruppen"
        '
        'mnuAusStaBenutzer
        '
        Me.mnuAusStaBenutzer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusStaBen, Me.mnuAusStaZugriff})
        Me.mnuAusStaBenutzer.Name = "mnuAusStaBenutzer"
        Me.mnuAusStaBenutzer.Size = New System.Drawing.Size(146, 22)
        Me.mnuAusStaBenutzer.Text = "&Benutzer"
        '
        'mnuAusStaBen
        '
        Me.mnuAusStaBen.Name = "mnuAusStaBen"
        Me.mnuAusStaBen.Size = New System.Drawing.Size(148, 22)
        Me.mnuAusStaBen.Text = "&Benutzer"
        '
        'mnuAusStaZugriff
        '
        Me.mnuAusStaZugriff.Name = "mnuAusStaZugriff"
        Me.mnuAusStaZugriff.Size = New System.Drawing.Size(148, 22)
        Me.mnuAusStaZugriff.Text = "&Zugriffsrechte"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(143, 6)
        '
        'mnuAusStaPendenzArten
        '
        Me.mnuAusStaPendenzArten.Name = "mnuAusStaPendenzArten"
        Me.mnuAusStaPendenzArten.Size = New System.Drawing.Size(146, 22)
        Me.mnuAusStaPendenzArten.Text = "Pendenzarten"
        '
        'mnuAusRap
        '
        Me.mnuAusRap.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusRapMit, Me.mnuAusRapPro, Me.mnuAusRapLei, Me.mnuAusRapArbU, Me.mnuAusRapArbD, Me.mnuAusRapSpesen, Me.ToolStripMenuItem8, Me.mnuAusPendenzenListe})
        Me.mnuAusRap.Name = "mnuAusRap"
        Me.mnuAusRap.Size = New System.Drawing.Size(165, 22)
        Me.mnuAusRap.Text = "&Rapporte"
        '
        'mnuAusRapMit
        '
        Me.mnuAusRapMit.Name = "mnuAusRapMit"
        Me.mnuAusRapMit.Size = New System.Drawing.Size(229, 22)
        Me.mnuAusRapMit.Text = "&Mitarbeiter"
        '
        'mnuAusRapPro
        '
        Me.mnuAusRapPro.Name = "mnuAusRapPro"
        Me.mnuAusRapPro.Size = New System.Drawing.Size(229, 22)
        Me.mnuAusRapPro.Text = "&Projekte"
        '
        'mnuAusRapLei
        '
        Me.mnuAusRapLei.Name = "mnuAusRapLei"
        Me.mnuAusRapLei.Size = New System.Drawing.Size(229, 22)
        Me.mnuAusRapLei.Text = "&Leistungen"
        '
        'mnuAusRapArbU
        '
        Me.mnuAusRapArbU.Name = "mnuAusRapArbU"
        Me.mnuAusRapArbU.Size = New System.Drawing.Size(229, 22)
        Me.mnuAusRapArbU.Text = "&Arbeitszeitkontrolle Übersicht"
        '
        'mnuAusRapArbD
        '
        Me.mnuAusRapArbD.Name = "mnuAusRapArbD"
        Me.mnuAusRapArbD.Size = New System.Drawing.Size(229, 22)
        Me.mnuAusRapArbD.Text = "Arbeitszeitkontrolle &Detail"
        '
        'mnuAusRapSpesen
        '
        Me.mnuAusRapSpesen.Name = "mnuAusRapSpesen"
        Me.mnuAusRapSpesen.Size = New System.Drawing.Size(229, 22)
        Me.mnuAusRapSpesen.Text = "&Spesenbelege"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(226, 6)
        '
        'mnuAusPendenzenListe
        '
        Me.mnuAusPendenzenListe.Name = "mnuAusPendenzenListe"
        Me.mnuAusPendenzenListe.Size = New System.Drawing.Size(229, 22)
        Me.mnuAusPendenzenListe.Text = "P&endenzenliste"
        '
        'mnuAusFak
        '
        Me.mnuAusFak.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusFakUeO, Me.mnuAusFakDetO, Me.mnuAusFakUeF, Me.mnuAusFakDetF, Me.mnuAusFakMahn})
        Me.mnuAusFak.Name = "mnuAusFak"
        Me.mnuAusFak.Size = New System.Drawing.Size(165, 22)
        Me.mnuAusFak.Text = "&Fakturen"
        '
        'mnuAusFakUeO
        '
        Me.mnuAusFakUeO.Name = "mnuAusFakUeO"
        Me.mnuAusFakUeO.Size = New System.Drawing.Size(222, 22)
        Me.mnuAusFakUeO.Text = "Ü&bersicht offene Leistungen"
        '
        'mnuAusFakDetO
        '
        Me.mnuAusFakDetO.Name = "mnuAusFakDetO"
        Me.mnuAusFakDetO.Size = New System.Drawing.Size(222, 22)
        Me.mnuAusFakDetO.Text = "&Detail offene Leistungen"
        '
        'mnuAusFakUeF
        '
        Me.mnuAusFakUeF.Name = "mnuAusFakUeF"
        Me.mnuAusFakUeF.Size = New System.Drawing.Size(222, 22)
        Me.mnuAusFakUeF.Text = "Üb&ersicht Fakturen"
        '
        'mnuAusFakDetF
        '
        Me.mnuAusFakDetF.Name = "mnuAusFakDetF"
        Me.mnuAusFakDetF.Size = New System.Drawing.Size(222, 22)
        Me.mnuAusFakDetF.Text = "Detail zu &Fakturen"
        '
        'mnuAusFakMahn
        '
        Me.mnuAusFakMahn.Name = "mnuAusFakMahn"
        Me.mnuAusFakMahn.Size = New System.Drawing.Size(222, 22)
        Me.mnuAusFakMahn.Text = "&Mahnliste"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(162, 6)
        '
        'mnuAusArb
        '
        Me.mnuAusArb.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusArbMit, Me.mnuAusArbPro, Me.mnuAusArbGesamt})
        Me.mnuAusArb.Name = "mnuAusArb"
        Me.mnuAusArb.Size = New System.Drawing.Size(165, 22)
        Me.mnuAusArb.Text = "&Arbeitsstatistik"
        '
        'mnuAusArbMit
        '
        Me.mnuAusArbMit.Name = "mnuAusArbMit"
        Me.mnuAusArbMit.Size = New System.Drawing.Size(132, 22)
        Me.mnuAusArbMit.Text = "&Mitarbeiter"
        '
        'mnuAusArbPro
        '
        Me.mnuAusArbPro.Name = "mnuAusArbPro"
        Me.mnuAusArbPro.Size = New System.Drawing.Size(132, 22)
        Me.mnuAusArbPro.Text = "&Projekte"
        '
        'mnuAusArbGesamt
        '
        Me.mnuAusArbGesamt.Name = "mnuAusArbGesamt"
        Me.mnuAusArbGesamt.Size = New System.Drawing.Size(132, 22)
        Me.mnuAusArbGesamt.Text = "&Gesamt"
        '
        'mnuAusStu
        '
        Me.mnuAusStu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAusStuMit, Me.mnuAusStuPro})
        Me.mnuAusStu.Name = "mnuAusStu"
        Me.mnuAusStu.Size = New System.Drawing.Size(165, 22)
        Me.mnuAusStu.Text = "S&tundenkontrolle"
        '
        'mnuAusStuMit
        '
        Me.mnuAusStuMit.Name = "mnuAusStuMit"
        Me.mnuAusStuMit.Size = New System.Drawing.Size(132, 22)
        Me.mnuAusStuMit.Text = "&Mitarbeiter"
        '
        'mnuAusStuPro
        '
        Me.mnuAusStuPro.Name = "mnuAusStuPro"
        Me.mnuAusStuPro.Size = New System.Drawing.Size(132, 22)
        Me.mnuAusStuPro.Text = "&Projekte"
        '
        'mnuAusSollIst
        '
        Me.mnuAusSollIst.Name = "mnuAusSollIst"
        Me.mnuAusSollIst.Size = New System.Drawing.Size(165, 22)
        Me.mnuAusSollIst.Text = "Budget&vergleich"
        '
        'mnuAusUms
        '
        Me.mnuAusUms.Name = "mnuAusUms"
        Me.mnuAusUms.Size = New System.Drawing.Size(165, 22)
        Me.mnuAusUms.Text = "&Umsatzliste"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(162, 6)
        '
        'mnuAusLogin
        '
        Me.mnuAusLogin.Name = "mnuAusLogin"
        Me.mnuAusLogin.Size = New System.Drawing.Size(165, 22)
        Me.mnuAusLogin.Text = "&Loginliste"
        '
        'mnuExtras
        '
        Me.mnuExtras.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExtAdrExp, Me.mnuExtAdrImp, Me.mnuExtOutSync, Me.ToolStripMenuItem3, Me.mnuExtAdmin})
        Me.mnuExtras.Name = "mnuExtras"
        Me.mnuExtras.Size = New System.Drawing.Size(49, 20)
        Me.mnuExtras.Text = "&Extras"
        '
        'mnuExtAdrExp
        '
        Me.mnuExtAdrExp.Name = "mnuExtAdrExp"
        Me.mnuExtAdrExp.Size = New System.Drawing.Size(205, 22)
        Me.mnuExtAdrExp.Text = "Adressen &exportieren"
        '
        'mnuExtAdrImp
        '
        Me.mnuExtAdrImp.Name = "mnuExtAdrImp"
        Me.mnuExtAdrImp.Size = New System.Drawing.Size(205, 22)
        Me.mnuExtAdrImp.Text = "Adressen &importieren"
        '
        'mnuExtOutSync
        '
        Me.mnuExtOutSync.Name = "mnuExtOutSync"
        Me.mnuExtOutSync.Size = New System.Drawing.Size(205, 22)
        Me.mnuExtOutSync.Text = "&Outlook Synchronisation"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(202, 6)
        '
        'mnuExtAdmin
        '
        Me.mnuExtAdmin.Name = "mnuExtAdmin"
        Me.mnuExtAdmin.Size = New System.Drawing.Size(205, 22)
        Me.mnuExtAdmin.Text = "&Administration"
        '
        'mnuHilfe
        '
        Me.mnuHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHilfeStarten, Me.mnuOnlineHilfe, Me.mnuInfo})
        Me.mnuHilfe.Name = "mnuHilfe"
        Me.mnuHilfe.Size = New System.Drawing.Size(44, 20)
        Me.mnuHilfe.Text = "&Hilfe"
        '
        'mnuHilfeStarten
        '
        Me.mnuHilfeStarten.Name = "mnuHilfeStarten"
        Me.mnuHilfeStarten.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHilfeStarten.Size = New System.Drawing.Size(132, 22)
        Me.mnuHilfeStarten.Text = "&Hilfe"
        '
        'mnuOnlineHilfe
        '
        Me.mnuOnlineHilfe.Name = "mnuOnlineHilfe"
        Me.mnuOnlineHilfe.Size = New System.Drawing.Size(132, 22)
        Me.mnuOnlineHilfe.Tag = "Onlinehilfe"
        Me.mnuOnlineHilfe.Text = "&Onlinehilfe"
        '
        'mnuInfo
        '
        Me.mnuInfo.Name = "mnuInfo"
        Me.mnuInfo.Size = New System.Drawing.Size(132, 22)
        Me.mnuInfo.Text = "&Info"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(25, 25)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tblQuit, Me.tblOeffnen, Me.tblAdressen, Me.tblMitarbeiter, Me.tblProjekte, Me.tblLeistungen, Me.tblRapport, Me.tblFakturieren, Me.tblFakturen, Me.tblZahlungen, Me.tblPendenzen, Me.tblUpdate})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(942, 47)
        Me.ToolStrip1.TabIndex = 7
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tblQuit
        '
        Me.tblQuit.Image = CType(resources.GetObject("tblQuit.Image"), System.Drawing.Image)
        Me.tblQuit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblQuit.Name = "tblQuit"
        Me.tblQuit.Size = New System.Drawing.Size(57, 44)
        Me.tblQuit.Text = "Beenden"
        Me.tblQuit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblOeffnen
        '
        Me.tblOeffnen.Image = CType(resources.GetObject("tblOeffnen.Image"), System.Drawing.Image)
        Me.tblOeffnen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblOeffnen.Name = "tblOeffnen"
        Me.tblOeffnen.Size = New System.Drawing.Size(48, 44)
        Me.tblOeffnen.Text = "Öffnen"
        Me.tblOeffnen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblAdressen
        '
        Me.tblAdressen.Image = CType(resources.GetObject("tblAdressen.Image"), System.Drawing.Image)
        Me.tblAdressen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblAdressen.Name = "tblAdressen"
        Me.tblAdressen.Size = New System.Drawing.Size(59, 44)
        Me.tblAdressen.Text = "Adressen"
        Me.tblAdressen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblMitarbeiter
        '
        Me.tblMitarbeiter.Image = CType(resources.GetObject("tblMitarbeiter.Image"), System.Drawing.Image)
        Me.tblMitarbeiter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblMitarbeiter.Name = "tblMitarbeiter"
        Me.tblMitarbeiter.Size = New System.Drawing.Size(69, 44)
        Me.tblMitarbeiter.Text = "Mitarbeiter"
        Me.tblMitarbeiter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblProjekte
        '
        Me.tblProjekte.Image = CType(resources.GetObject("tblProjekte.Image"), System.Drawing.Image)
        Me.tblProjekte.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblProjekte.Name = "tblProjekte"
        Me.tblProjekte.Size = New System.Drawing.Size(54, 44)
        Me.tblProjekte.Text = "Projekte"
        Me.tblProjekte.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblLeistungen
        '
        Me.tblLeistungen.Image = CType(resources.GetObject("tblLeistungen.Image"), System.Drawing.Image)
        Me.tblLeistungen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblLeistungen.Name = "tblLeistungen"
        Me.tblLeistungen.Size = New System.Drawing.Size(69, 44)
        Me.tblLeistungen.Text = "Leistungen"
        Me.tblLeistungen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblRapport
        '
        Me.tblRapport.Image = CType(resources.GetObject("tblRapport.Image"), System.Drawing.Image)
        Me.tblRapport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblRapport.Name = "tblRapport"
        Me.tblRapport.Size = New System.Drawing.Size(59, 44)
        Me.tblRapport.Text = "Rapporte"
        Me.tblRapport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblFakturieren
        '
        Me.tblFakturieren.Image = CType(resources.GetObject("tblFakturieren.Image"), System.Drawing.Image)
        Me.tblFakturieren.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblFakturieren.Name = "tblFakturieren"
        Me.tblFakturieren.Size = New System.Drawing.Size(70, 44)
        Me.tblFakturieren.Text = "Fakturieren"
        Me.tblFakturieren.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblFakturen
        '
        Me.tblFakturen.Image = CType(resources.GetObject("tblFakturen.Image"), System.Drawing.Image)
        Me.tblFakturen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblFakturen.Name = "tblFakturen"
        Me.tblFakturen.Size = New System.Drawing.Size(57, 44)
        Me.tblFakturen.Text = "Fakturen"
        Me.tblFakturen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblZahlungen
        '
        Me.tblZahlungen.Image = CType(resources.GetObject("tblZahlungen.Image"), System.Drawing.Image)
        Me.tblZahlungen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblZahlungen.Name = "tblZahlungen"
        Me.tblZahlungen.Size = New System.Drawing.Size(68, 44)
        Me.tblZahlungen.Text = "Zahlungen"
        Me.tblZahlungen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tblPendenzen
        '
        Me.tblPendenzen.Image = CType(resources.GetObject("tblPendenzen.Image"), System.Drawing.Image)
        Me.tblPendenzen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblPendenzen.Name = "tblPendenzen"
        Me.tblPendenzen.Size = New System.Drawing.Size(69, 44)
        Me.tblPendenzen.Text = "Pendenzen"
        Me.tblPendenzen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tblPendenzen.ToolTipText = "Pendenzenliste"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 651)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(942, 22)
        Me.StatusStrip1.TabIndex = 279
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel1.Text = "Branevo AG"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 21)
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.AutoSize = False
        Me.ToolStripStatusLabel4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.AutoSize = False
        Me.ToolStripStatusLabel5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripStatusLabel5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(125, 21)
        '
        'tblUpdate
        '
        Me.tblUpdate.Image = CType(resources.GetObject("tblUpdate.Image"), System.Drawing.Image)
        Me.tblUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tblUpdate.Name = "tblUpdate"
        Me.tblUpdate.Size = New System.Drawing.Size(49, 44)
        Me.tblUpdate.Text = "Update"
        Me.tblUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tblUpdate.ToolTipText = "Update prüfen"
        '
        'mdiSIEMI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(942, 673)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnu1
        Me.MinimumSize = New System.Drawing.Size(950, 700)
        Me.Name = "mdiSIEMI"
        Me.Text = "SIEMI 2018"
        Me.mnu1.ResumeLayout(False)
        Me.mnu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
