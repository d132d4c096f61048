Partial Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRapporteUebersicht))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnEinstellungen = New System.Windows.Forms.Button()
        Me.lblVisum1abgegeben = New System.Windows.Forms.Label()
        Me.lblFakturiert = New System.Windows.Forms.Label()
        Me.lblRapportArt = New System.Windows.Forms.Label()
        Me.PanelTageszeiten = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtZeit4b = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtZeit4v = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtZeit3b = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtZeit3v = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtSaldoTageszeiten = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtZeit2b = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtZeit2v = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtZeit1b = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtZeit1v = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeuSave = New Infragistics.Win.Misc.UltraButton()
        Me.PanelUebersicht = New System.Windows.Forms.Panel()
        Me.cmsGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRapporteId = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAnsatzNummer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLeistungenFaktor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBetrag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFakturenNummer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRabatt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProAnzahl = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZeitEinGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZeitAusGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbRapportFensterProgrammStartAus = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uneRapNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.btnSuchen = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnCopy = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.cmbKurzzeichen = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnDrucken2 = New System.Windows.Forms.Button()
        Me.btnDrucken = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbBudget = New System.Windows.Forms.RadioButton()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbRapport = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.PanelBearbeiten = New System.Windows.Forms.Panel()
        Me.txtKommentar = New System.Windows.Forms.RichTextBox()
        Me.cmsKommentar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsKommentar1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsKommentar2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsKommentar3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnValidieren = New System.Windows.Forms.Button()
        Me.uneProAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblProAnz = New System.Windows.Forms.Label()
        Me.uneRabatt = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblRabatt = New System.Windows.Forms.Label()
        Me.btnAnhangNeu = New System.Windows.Forms.Button()
        Me.btnAnhang = New System.Windows.Forms.Button()
        Me.btnProSuchen = New System.Windows.Forms.Button()
        Me.txtSaldo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uneFaktorBetrag = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.btnHeute = New Infragistics.Win.Misc.UltraButton()
        Me.cbAnzahlFesthalten = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtZeitBis = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtZeitVon = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.cbTextFest = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbLstFesthalten = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uneAnsatzBetrag = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cmbAnsatzNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbProjekteNummer = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbLeistungscode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbLeistungsbezeichnung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneMinuten = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneStunden = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneAnzahlFW = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cmbWaehrung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.dtpRapDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblTag = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnTextKons = New System.Windows.Forms.Button()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.btnBisZeit = New System.Windows.Forms.Button()
        Me.btnvonZeit = New System.Windows.Forms.Button()
        Me.lblAnsVon = New System.Windows.Forms.Label()
        Me.lblBemerkungen = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblFaktor = New System.Windows.Forms.Label()
        Me.lblFW = New System.Windows.Forms.Label()
        Me.lblEinheit = New System.Windows.Forms.Label()
        Me.lblKommentar = New System.Windows.Forms.Label()
        Me.lblZeit = New System.Windows.Forms.Label()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.lblRapZusatz = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAnsatzBetrag = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblProjektNr = New System.Windows.Forms.Label()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.lblStd = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.PanelInfo = New System.Windows.Forms.Panel()
        Me.lblBudget = New System.Windows.Forms.Label()
        Me.pbBudget = New System.Windows.Forms.ProgressBar()
        Me.lblLim = New System.Windows.Forms.Label()
        Me.pbLimite = New System.Windows.Forms.ProgressBar()
        Me.lblProInfo = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.cmbGJahr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbKurzzeichen1 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uneRapNr1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.RBZeitbereich = New System.Windows.Forms.RadioButton()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.RBRapportNr = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblGJahr = New System.Windows.Forms.Label()
        Me.lblText0 = New System.Windows.Forms.Label()
        Me.lblText02 = New System.Windows.Forms.Label()
        Me.lblText01 = New System.Windows.Forms.Label()
        Me.lblText62 = New System.Windows.Forms.Label()
        Me.lblText52 = New System.Windows.Forms.Label()
        Me.lblText42 = New System.Windows.Forms.Label()
        Me.lblText61 = New System.Windows.Forms.Label()
        Me.lblText51 = New System.Windows.Forms.Label()
        Me.lblText41 = New System.Windows.Forms.Label()
        Me.lblText3 = New System.Windows.Forms.Label()
        Me.lblText32 = New System.Windows.Forms.Label()
        Me.lblText22 = New System.Windows.Forms.Label()
        Me.lblText31 = New System.Windows.Forms.Label()
        Me.lblText21 = New System.Windows.Forms.Label()
        Me.lblText1 = New System.Windows.Forms.Label()
        Me.lblText6 = New System.Windows.Forms.Label()
        Me.lblText5 = New System.Windows.Forms.Label()
        Me.lblText4 = New System.Windows.Forms.Label()
        Me.lblText2 = New System.Windows.Forms.Label()
        Me.lblText12 = New System.Windows.Forms.Label()
        Me.lblText11 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UltraSpellChecker = New Infragistics.Win.UltraWinSpellChecker.UltraSpellChecker(Me.components)
        Me.cmnuRapBe = New System.Windows.Forms.ContextMenu()
        Me.mnuZeitAusEin = New System.Windows.Forms.MenuItem()
        Me.mnuTageszeitEinAus = New System.Windows.Forms.MenuItem()
        Me.mnuZeitStdMin = New System.Windows.Forms.MenuItem()
        Me.mnuFWAusEin = New System.Windows.Forms.MenuItem()
        Me.mnuProInfoAusEin = New System.Windows.Forms.MenuItem()
        Me.mnuProVorschau = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuTabProNr = New System.Windows.Forms.MenuItem()
        Me.mnuTabAnsNr = New System.Windows.Forms.MenuItem()
        Me.mnuTabAnsBet = New System.Windows.Forms.MenuItem()
        Me.mnuTabLstBez = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuJJJJKW = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuTextkonserven = New System.Windows.Forms.MenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.AppStylistRuntime1 = New Infragistics.Win.AppStyling.Runtime.AppStylistRuntime(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.PanelTageszeiten.SuspendLayout()
        CType(Me.txtSaldoTageszeiten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUebersicht.SuspendLayout()
        Me.cmsGrid.SuspendLayout()
        CType(Me.cbRapportFensterProgrammStartAus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneRapNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbKurzzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.PanelBearbeiten.SuspendLayout()
        Me.cmsKommentar.SuspendLayout()
        CType(Me.uneProAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneRabatt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSaldo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFaktorBetrag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAnzahlFesthalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTextFest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLstFesthalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnsatzBetrag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAnsatzNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLeistungscode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLeistungsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMinuten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStunden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahlFW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpRapDat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInfo.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.cmbGJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbKurzzeichen1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.uneRapNr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraSpellChecker, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1357, 609)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnEinstellungen)
        Me.TabPage1.Controls.Add(Me.lblVisum1abgegeben)
        Me.TabPage1.Controls.Add(Me.lblFakturiert)
        Me.TabPage1.Controls.Add(Me.lblRapportArt)
        Me.TabPage1.Controls.Add(Me.PanelTageszeiten)
        Me.TabPage1.Controls.Add(Me.btnQuit)
        Me.TabPage1.Controls.Add(Me.btnNeuSave)
        Me.TabPage1.Controls.Add(Me.PanelUebersicht)
        Me.TabPage1.Controls.Add(Me.PanelBearbeiten)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1349, 583)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Rapporte bearbeiten"
        '
        'btnEinstellungen
        '
        Me.btnEinstellungen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEinstellungen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEinstellungen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEinstellungen.ForeColor = System.Drawing.SystemColors.Control
        Me.btnEinstellungen.Image = CType(resources.GetObject("btnEinstellungen.Image"), System.Drawing.Image)
        Me.btnEinstellungen.Location = New System.Drawing.Point(266, 209)
        Me.btnEinstellungen.Name = "btnEinstellungen"
        Me.btnEinstellungen.Size = New System.Drawing.Size(25, 25)
        Me.btnEinstellungen.TabIndex = 257
        Me.ToolTip1.SetToolTip(Me.btnEinstellungen, "Einstellungen bearbeiten")
        '
        'lblVisum1abgegeben
        '
        Me.lblVisum1abgegeben.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVisum1abgegeben.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVisum1abgegeben.ForeColor = System.Drawing.Color.Red
        Me.lblVisum1abgegeben.Location = New System.Drawing.Point(995, 210)
        Me.lblVisum1abgegeben.Name = "lblVisum1abgegeben"
        Me.lblVisum1abgegeben.Size = New System.Drawing.Size(103, 20)
        Me.lblVisum1abgegeben.TabIndex = 255
        Me.lblVisum1abgegeben.Text = "abgegeben"
        Me.lblVisum1abgegeben.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVisum1abgegeben.UseMnemonic = False
        '
        'lblFakturiert
        '
        Me.lblFakturiert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFakturiert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFakturiert.ForeColor = System.Drawing.Color.Red
        Me.lblFakturiert.Location = New System.Drawing.Point(995, 210)
        Me.lblFakturiert.Name = "lblFakturiert"
        Me.lblFakturiert.Size = New System.Drawing.Size(151, 20)
        Me.lblFakturiert.TabIndex = 251
        Me.lblFakturiert.Text = "* F a k t u r i e r t *"
        Me.lblFakturiert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFakturiert.UseMnemonic = False
        '
        'lblRapportArt
        '
        Me.lblRapportArt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRapportArt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRapportArt.ForeColor = System.Drawing.Color.Red
        Me.lblRapportArt.Location = New System.Drawing.Point(1000, 210)
        Me.lblRapportArt.Name = "lblRapportArt"
        Me.lblRapportArt.Size = New System.Drawing.Size(182, 20)
        Me.lblRapportArt.TabIndex = 252
        Me.lblRapportArt.Text = "* B u d g e t *"
        Me.lblRapportArt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelTageszeiten
        '
        Me.PanelTageszeiten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelTageszeiten.Controls.Add(Me.Label16)
        Me.PanelTageszeiten.Controls.Add(Me.Label15)
        Me.PanelTageszeiten.Controls.Add(Me.Label11)
        Me.PanelTageszeiten.Controls.Add(Me.Label12)
        Me.PanelTageszeiten.Controls.Add(Me.txtZeit4b)
        Me.PanelTageszeiten.Controls.Add(Me.txtZeit4v)
        Me.PanelTageszeiten.Controls.Add(Me.txtZeit3b)
        Me.PanelTageszeiten.Controls.Add(Me.txtZeit3v)
        Me.PanelTageszeiten.Controls.Add(Me.txtSaldoTageszeiten)
        Me.PanelTageszeiten.Controls.Add(Me.Label10)
        Me.PanelTageszeiten.Controls.Add(Me.Label8)
        Me.PanelTageszeiten.Controls.Add(Me.txtZeit2b)
        Me.PanelTageszeiten.Controls.Add(Me.txtZeit2v)
        Me.PanelTageszeiten.Controls.Add(Me.Label6)
        Me.PanelTageszeiten.Controls.Add(Me.txtZeit1b)
        Me.PanelTageszeiten.Controls.Add(Me.txtZeit1v)
        Me.PanelTageszeiten.Controls.Add(Me.Label5)
        Me.PanelTageszeiten.Location = New System.Drawing.Point(390, 202)
        Me.PanelTageszeiten.Name = "PanelTageszeiten"
        Me.PanelTageszeiten.Size = New System.Drawing.Size(581, 35)
        Me.PanelTageszeiten.TabIndex = 254
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(385, 8)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(10, 20)
        Me.Label16.TabIndex = 270
        Me.Label16.Text = "/"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(433, 8)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(10, 20)
        Me.Label15.TabIndex = 269
        Me.Label15.Text = "-"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(478, 8)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(10, 20)
        Me.Label11.TabIndex = 268
        Me.Label11.Text = "/"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(523, 8)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(10, 20)
        Me.Label12.TabIndex = 267
        Me.Label12.Text = "-"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtZeit4b
        '
        Me.txtZeit4b.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeit4b.InputMask = "{LOC}hh:mm"
        Me.txtZeit4b.Location = New System.Drawing.Point(533, 9)
        Me.txtZeit4b.Name = "txtZeit4b"
        Me.txtZeit4b.NonAutoSizeHeight = 20
        Me.txtZeit4b.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeit4b.Size = New System.Drawing.Size(35, 20)
        Me.txtZeit4b.TabIndex = 266
        Me.txtZeit4b.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.txtZeit4b.Text = ":"
        '
        'txtZeit4v
        '
        Me.txtZeit4v.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeit4v.InputMask = "{LOC}hh:mm"
        Me.txtZeit4v.Location = New System.Drawing.Point(488, 9)
        Me.txtZeit4v.Name = "txtZeit4v"
        Me.txtZeit4v.NonAutoSizeHeight = 20
        Me.txtZeit4v.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeit4v.Size = New System.Drawing.Size(35, 20)
        Me.txtZeit4v.TabIndex = 265
        Me.txtZeit4v.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.txtZeit4v.Text = ":"
        '
        'txtZeit3b
        '
        Me.txtZeit3b.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeit3b.InputMask = "{LOC}hh:mm"
        Me.txtZeit3b.Location = New System.Drawing.Point(443, 9)
        Me.txtZeit3b.Name = "txtZeit3b"
        Me.txtZeit3b.NonAutoSizeHeight = 20
        Me.txtZeit3b.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeit3b.Size = New System.Drawing.Size(35, 20)
        Me.txtZeit3b.TabIndex = 259
        Me.txtZeit3b.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.txtZeit3b.Text = ":"
        '
        'txtZeit3v
        '
        Me.txtZeit3v.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeit3v.InputMask = "{LOC}hh:mm"
        Me.txtZeit3v.Location = New System.Drawing.Point(398, 9)
        Me.txtZeit3v.Name = "txtZeit3v"
        Me.txtZeit3v.NonAutoSizeHeight = 20
        Me.txtZeit3v.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeit3v.Size = New System.Drawing.Size(35, 20)
        Me.txtZeit3v.TabIndex = 258
        Me.txtZeit3v.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.txtZeit3v.Text = ":"
        '
        'txtSaldoTageszeiten
        '
        Appearance2.ForeColorDisabled = System.Drawing.Color.Black
        Me.txtSaldoTageszeiten.Appearance = Appearance2
        Me.txtSaldoTageszeiten.AutoSize = False
        Me.txtSaldoTageszeiten.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSaldoTageszeiten.Enabled = False
        Me.txtSaldoTageszeiten.Location = New System.Drawing.Point(136, 9)
        Me.txtSaldoTageszeiten.MaxLength = 2
        Me.txtSaldoTageszeiten.Name = "txtSaldoTageszeiten"
        Me.txtSaldoTageszeiten.Size = New System.Drawing.Size(60, 20)
        Me.txtSaldoTageszeiten.TabIndex = 262
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(294, 8)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(10, 20)
        Me.Label10.TabIndex = 261
        Me.Label10.Text = "/"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(339, 8)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(10, 20)
        Me.Label8.TabIndex = 260
        Me.Label8.Text = "-"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtZeit2b
        '
        Me.txtZeit2b.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeit2b.InputMask = "{LOC}hh:mm"
        Me.txtZeit2b.Location = New System.Drawing.Point(349, 9)
        Me.txtZeit2b.Name = "txtZeit2b"
        Me.txtZeit2b.NonAutoSizeHeight = 20
        Me.txtZeit2b.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeit2b.Size = New System.Drawing.Size(35, 20)
        Me.txtZeit2b.TabIndex = 257
        Me.txtZeit2b.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.txtZeit2b.Text = ":"
        '
        'txtZeit2v
        '
        Me.txtZeit2v.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeit2v.InputMask = "{LOC}hh:mm"
        Me.txtZeit2v.Location = New System.Drawing.Point(304, 9)
        Me.txtZeit2v.Name = "txtZeit2v"
        Me.txtZeit2v.NonAutoSizeHeight = 20
        Me.txtZeit2v.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeit2v.Size = New System.Drawing.Size(35, 20)
        Me.txtZeit2v.TabIndex = 256
        Me.txtZeit2v.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.txtZeit2v.Text = ":"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(249, 8)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(10, 20)
        Me.Label6.TabIndex = 259
        Me.Label6.Text = "-"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtZeit1b
        '
        Me.txtZeit1b.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeit1b.InputMask = "{LOC}hh:mm"
        Me.txtZeit1b.Location = New System.Drawing.Point(259, 9)
        Me.txtZeit1b.Name = "txtZeit1b"
        Me.txtZeit1b.NonAutoSizeHeight = 20
        Me.txtZeit1b.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeit1b.Size = New System.Drawing.Size(35, 20)
        Me.txtZeit1b.TabIndex = 255
        Me.txtZeit1b.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.txtZeit1b.Text = ":"
        '
        'txtZeit1v
        '
        Me.txtZeit1v.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeit1v.InputMask = "{LOC}hh:mm"
        Me.txtZeit1v.Location = New System.Drawing.Point(214, 9)
        Me.txtZeit1v.Name = "txtZeit1v"
        Me.txtZeit1v.NonAutoSizeHeight = 20
        Me.txtZeit1v.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeit1v.Size = New System.Drawing.Size(35, 20)
        Me.txtZeit1v.TabIndex = 254
        Me.txtZeit1v.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.txtZeit1v.Text = ":"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(58, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 20)
        Me.Label5.TabIndex = 258
        Me.Label5.Text = "Arbeitszeiten"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnQuit.Location = New System.Drawing.Point(185, 209)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 24)
        Me.btnQuit.TabIndex = 23
        Me.btnQuit.Text = "&Abbrechen"
        Me.ToolTip1.SetToolTip(Me.btnQuit, "Eingabe abbrechen")
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeuSave
        '
        Me.btnNeuSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeuSave.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnNeuSave.Location = New System.Drawing.Point(100, 209)
        Me.btnNeuSave.Name = "btnNeuSave"
        Me.btnNeuSave.Size = New System.Drawing.Size(75, 24)
        Me.btnNeuSave.TabIndex = 22
        Me.btnNeuSave.Text = "&Neu"
        Me.ToolTip1.SetToolTip(Me.btnNeuSave, "neue Leistung erfassen")
        Me.btnNeuSave.UseAppStyling = False
        Me.btnNeuSave.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'PanelUebersicht
        '
        Me.PanelUebersicht.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelUebersicht.ContextMenuStrip = Me.cmsGrid
        Me.PanelUebersicht.Controls.Add(Me.cbRapportFensterProgrammStartAus)
        Me.PanelUebersicht.Controls.Add(Me.uneRapNr)
        Me.PanelUebersicht.Controls.Add(Me.btnSuchen)
        Me.PanelUebersicht.Controls.Add(Me.btnClose)
        Me.PanelUebersicht.Controls.Add(Me.btnCopy)
        Me.PanelUebersicht.Controls.Add(Me.btnDelete)
        Me.PanelUebersicht.Controls.Add(Me.cmbKurzzeichen)
        Me.PanelUebersicht.Controls.Add(Me.btnDrucken2)
        Me.PanelUebersicht.Controls.Add(Me.btnDrucken)
        Me.PanelUebersicht.Controls.Add(Me.GroupBox1)
        Me.PanelUebersicht.Controls.Add(Me.Label1)
        Me.PanelUebersicht.Controls.Add(Me.lblKurzz)
        Me.PanelUebersicht.Location = New System.Drawing.Point(0, 0)
        Me.PanelUebersicht.Name = "PanelUebersicht"
        Me.PanelUebersicht.Size = New System.Drawing.Size(1349, 201)
        Me.PanelUebersicht.TabIndex = 200
        '
        'cmsGrid
        '
        Me.cmsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRapporteId, Me.mnuAnsatzNummer, Me.mnuLeistungenFaktor, Me.mnuBetrag, Me.mnuFakturenNummer, Me.mnuRabatt, Me.mnuProAnzahl, Me.mnuZeitEinGrid, Me.mnuZeitAusGrid})
        Me.cmsGrid.Name = "cmnuGrid"
        Me.cmsGrid.Size = New System.Drawing.Size(135, 202)
        '
        'mnuRapporteId
        '
        Me.mnuRapporteId.Checked = True
        Me.mnuRapporteId.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuRapporteId.Name = "mnuRapporteId"
        Me.mnuRapporteId.Size = New System.Drawing.Size(134, 22)
        Me.mnuRapporteId.Text = "Rapport-ID"
        '
        'mnuAnsatzNummer
        '
        Me.mnuAnsatzNummer.Checked = True
        Me.mnuAnsatzNummer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAnsatzNummer.Name = "mnuAnsatzNummer"
        Me.mnuAnsatzNummer.Size = New System.Drawing.Size(134, 22)
        Me.mnuAnsatzNummer.Text = "Ansatz-Nr."
        '
        'mnuLeistungenFaktor
        '
        Me.mnuLeistungenFaktor.Checked = True
        Me.mnuLeistungenFaktor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuLeistungenFaktor.Name = "mnuLeistungenFaktor"
        Me.mnuLeistungenFaktor.Size = New System.Drawing.Size(134, 22)
        Me.mnuLeistungenFaktor.Text = "Faktor"
        '
        'mnuBetrag
        '
        Me.mnuBetrag.Checked = True
        Me.mnuBetrag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuBetrag.Name = "mnuBetrag"
        Me.mnuBetrag.Size = New System.Drawing.Size(134, 22)
        Me.mnuBetrag.Text = "Betrag"
        '
        'mnuFakturenNummer
        '
        Me.mnuFakturenNummer.Checked = True
        Me.mnuFakturenNummer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuFakturenNummer.Name = "mnuFakturenNummer"
        Me.mnuFakturenNummer.Size = New System.Drawing.Size(134, 22)
        Me.mnuFakturenNummer.Text = "Faktura-Nr."
        '
        'mnuRabatt
        '
        Me.mnuRabatt.Checked = True
        Me.mnuRabatt.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuRabatt.Name = "mnuRabatt"
        Me.mnuRabatt.Size = New System.Drawing.Size(134, 22)
        Me.mnuRabatt.Text = "Rabatt in %"
        '
        'mnuProAnzahl
        '
        Me.mnuProAnzahl.Checked = True
        Me.mnuProAnzahl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuProAnzahl.Name = "mnuProAnzahl"
        Me.mnuProAnzahl.Size = New System.Drawing.Size(134, 22)
        Me.mnuProAnzahl.Text = "pro Anzahl"
        '
        'mnuZeitEinGrid
        '
        Me.mnuZeitEinGrid.Checked = True
        Me.mnuZeitEinGrid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuZeitEinGrid.Name = "mnuZeitEinGrid"
        Me.mnuZeitEinGrid.Size = New System.Drawing.Size(134, 22)
        Me.mnuZeitEinGrid.Text = "Zeit ein"
        '
        'mnuZeitAusGrid
        '
        Me.mnuZeitAusGrid.Checked = True
        Me.mnuZeitAusGrid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuZeitAusGrid.Name = "mnuZeitAusGrid"
        Me.mnuZeitAusGrid.Size = New System.Drawing.Size(134, 22)
        Me.mnuZeitAusGrid.Text = "Zeit aus"
        '
        'cbRapportFensterProgrammStartAus
        '
        Me.cbRapportFensterProgrammStartAus.Location = New System.Drawing.Point(938, 11)
        Me.cbRapportFensterProgrammStartAus.Name = "cbRapportFensterProgrammStartAus"
        Me.cbRapportFensterProgrammStartAus.Size = New System.Drawing.Size(306, 20)
        Me.cbRapportFensterProgrammStartAus.TabIndex = 39
        Me.cbRapportFensterProgrammStartAus.Text = "dieses Fenster beim Programmstart nicht anzeigen"
        Me.cbRapportFensterProgrammStartAus.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneRapNr
        '
        Appearance3.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneRapNr.Appearance = Appearance3
        Me.uneRapNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneRapNr.Location = New System.Drawing.Point(246, 9)
        Me.uneRapNr.MaskInput = "{LOC}nnnnnnnn"
        Me.uneRapNr.Name = "uneRapNr"
        Me.uneRapNr.NullText = "0"
        Me.uneRapNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneRapNr.Size = New System.Drawing.Size(78, 19)
        Me.uneRapNr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneRapNr.TabIndex = 1
        Me.uneRapNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.uneRapNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnSuchen
        '
        Me.btnSuchen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnSuchen.Location = New System.Drawing.Point(492, 7)
        Me.btnSuchen.Name = "btnSuchen"
        Me.btnSuchen.Size = New System.Drawing.Size(75, 23)
        Me.btnSuchen.TabIndex = 34
        Me.btnSuchen.Text = "S&uchen"
        Me.btnSuchen.UseAppStyling = False
        Me.btnSuchen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnClose.Location = New System.Drawing.Point(573, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 35
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnCopy
        '
        Me.btnCopy.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnCopy.Location = New System.Drawing.Point(411, 7)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy.TabIndex = 33
        Me.btnCopy.Text = "&Kopieren"
        Me.btnCopy.UseAppStyling = False
        Me.btnCopy.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete
        '
        Me.btnDelete.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnDelete.Location = New System.Drawing.Point(330, 7)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 32
        Me.btnDelete.Text = "&Löschen"
        Me.btnDelete.UseAppStyling = False
        Me.btnDelete.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbKurzzeichen
        '
        Me.cmbKurzzeichen.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance4.ForeColorDisabled = System.Drawing.Color.Black
        Me.cmbKurzzeichen.Appearance = Appearance4
        Me.cmbKurzzeichen.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbKurzzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbKurzzeichen.HasMRUList = True
        ValueListItem1.DataValue = "ValueListItem0"
        ValueListItem1.DisplayText = "1"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "2"
        ValueListItem3.DataValue = "ValueListItem2"
        ValueListItem3.DisplayText = "3"
        ValueListItem4.DataValue = "ValueListItem3"
        ValueListItem4.DisplayText = "4"
        ValueListItem5.DataValue = "ValueListItem4"
        ValueListItem5.DisplayText = "5"
        ValueListItem6.DataValue = "ValueListItem5"
        ValueListItem6.DisplayText = "6"
        ValueListItem7.DataValue = "ValueListItem6"
        ValueListItem7.DisplayText = "7"
        ValueListItem8.DataValue = "ValueListItem7"
        ValueListItem8.DisplayText = "8"
        ValueListItem9.DataValue = "ValueListItem8"
        ValueListItem9.DisplayText = "9"
        Me.cmbKurzzeichen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9})
        Me.cmbKurzzeichen.LimitToList = True
        Me.cmbKurzzeichen.Location = New System.Drawing.Point(100, 9)
        Me.cmbKurzzeichen.MaxLength = 10
        Me.cmbKurzzeichen.Name = "cmbKurzzeichen"
        Me.cmbKurzzeichen.Nullable = False
        Me.cmbKurzzeichen.Size = New System.Drawing.Size(78, 19)
        Me.cmbKurzzeichen.TabIndex = 0
        Me.cmbKurzzeichen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnDrucken2
        '
        Me.btnDrucken2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDrucken2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDrucken2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDrucken2.Image = CType(resources.GetObject("btnDrucken2.Image"), System.Drawing.Image)
        Me.btnDrucken2.Location = New System.Drawing.Point(680, 6)
        Me.btnDrucken2.Name = "btnDrucken2"
        Me.btnDrucken2.Size = New System.Drawing.Size(25, 25)
        Me.btnDrucken2.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.btnDrucken2, "Arbeitszeitkontrolle Mitarbeiter drucken")
        '
        'btnDrucken
        '
        Me.btnDrucken.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDrucken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDrucken.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDrucken.Image = CType(resources.GetObject("btnDrucken.Image"), System.Drawing.Image)
        Me.btnDrucken.Location = New System.Drawing.Point(654, 6)
        Me.btnDrucken.Name = "btnDrucken"
        Me.btnDrucken.Size = New System.Drawing.Size(25, 25)
        Me.btnDrucken.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.btnDrucken, "Rapport Mitarbeiter drucken")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbBudget)
        Me.GroupBox1.Controls.Add(Me.rbAufgaben)
        Me.GroupBox1.Controls.Add(Me.rbRapport)
        Me.GroupBox1.Location = New System.Drawing.Point(709, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(214, 34)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        '
        'rbBudget
        '
        Me.rbBudget.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbBudget.Location = New System.Drawing.Point(142, 8)
        Me.rbBudget.Name = "rbBudget"
        Me.rbBudget.Size = New System.Drawing.Size(60, 24)
        Me.rbBudget.TabIndex = 41
        Me.rbBudget.Text = "Budget"
        '
        'rbAufgaben
        '
        Me.rbAufgaben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAufgaben.Location = New System.Drawing.Point(74, 8)
        Me.rbAufgaben.Name = "rbAufgaben"
        Me.rbAufgaben.Size = New System.Drawing.Size(72, 24)
        Me.rbAufgaben.TabIndex = 40
        Me.rbAufgaben.Text = "Aufgaben"
        '
        'rbRapport
        '
        Me.rbRapport.Checked = True
        Me.rbRapport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbRapport.Location = New System.Drawing.Point(10, 8)
        Me.rbRapport.Name = "rbRapport"
        Me.rbRapport.Size = New System.Drawing.Size(64, 24)
        Me.rbRapport.TabIndex = 39
        Me.rbRapport.TabStop = True
        Me.rbRapport.Text = "Rapport"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(184, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 20)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Rapport-Nr."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 9)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(72, 20)
        Me.lblKurzz.TabIndex = 29
        Me.lblKurzz.Text = "Kurzzeichen"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelBearbeiten
        '
        Me.PanelBearbeiten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBearbeiten.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBearbeiten.Controls.Add(Me.txtKommentar)
        Me.PanelBearbeiten.Controls.Add(Me.btnValidieren)
        Me.PanelBearbeiten.Controls.Add(Me.uneProAnzahl)
        Me.PanelBearbeiten.Controls.Add(Me.lblProAnz)
        Me.PanelBearbeiten.Controls.Add(Me.uneRabatt)
        Me.PanelBearbeiten.Controls.Add(Me.lblRabatt)
        Me.PanelBearbeiten.Controls.Add(Me.btnAnhangNeu)
        Me.PanelBearbeiten.Controls.Add(Me.btnAnhang)
        Me.PanelBearbeiten.Controls.Add(Me.btnProSuchen)
        Me.PanelBearbeiten.Controls.Add(Me.txtSaldo)
        Me.PanelBearbeiten.Controls.Add(Me.uneFaktorBetrag)
        Me.PanelBearbeiten.Controls.Add(Me.btnHeute)
        Me.PanelBearbeiten.Controls.Add(Me.cbAnzahlFesthalten)
        Me.PanelBearbeiten.Controls.Add(Me.txtZeitBis)
        Me.PanelBearbeiten.Controls.Add(Me.txtZeitVon)
        Me.PanelBearbeiten.Controls.Add(Me.cbTextFest)
        Me.PanelBearbeiten.Controls.Add(Me.cbLstFesthalten)
        Me.PanelBearbeiten.Controls.Add(Me.txtRapZusatz)
        Me.PanelBearbeiten.Controls.Add(Me.uneAnsatzBetrag)
        Me.PanelBearbeiten.Controls.Add(Me.cmbAnsatzNr)
        Me.PanelBearbeiten.Controls.Add(Me.cmbProjekteNummer)
        Me.PanelBearbeiten.Controls.Add(Me.cmbProjekteCode)
        Me.PanelBearbeiten.Controls.Add(Me.cmbLeistungscode)
        Me.PanelBearbeiten.Controls.Add(Me.cmbLeistungsbezeichnung)
        Me.PanelBearbeiten.Controls.Add(Me.uneMinuten)
        Me.PanelBearbeiten.Controls.Add(Me.uneStunden)
        Me.PanelBearbeiten.Controls.Add(Me.uneAnzahlFW)
        Me.PanelBearbeiten.Controls.Add(Me.uneAnzahl)
        Me.PanelBearbeiten.Controls.Add(Me.cmbWaehrung)
        Me.PanelBearbeiten.Controls.Add(Me.dtpRapDat)
        Me.PanelBearbeiten.Controls.Add(Me.lblTag)
        Me.PanelBearbeiten.Controls.Add(Me.Label14)
        Me.PanelBearbeiten.Controls.Add(Me.btnTextKons)
        Me.PanelBearbeiten.Controls.Add(Me.lblMin)
        Me.PanelBearbeiten.Controls.Add(Me.btnBisZeit)
        Me.PanelBearbeiten.Controls.Add(Me.btnvonZeit)
        Me.PanelBearbeiten.Controls.Add(Me.lblAnsVon)
        Me.PanelBearbeiten.Controls.Add(Me.lblBemerkungen)
        Me.PanelBearbeiten.Controls.Add(Me.Label13)
        Me.PanelBearbeiten.Controls.Add(Me.lblFaktor)
        Me.PanelBearbeiten.Controls.Add(Me.lblFW)
        Me.PanelBearbeiten.Controls.Add(Me.lblEinheit)
        Me.PanelBearbeiten.Controls.Add(Me.lblKommentar)
        Me.PanelBearbeiten.Controls.Add(Me.lblZeit)
        Me.PanelBearbeiten.Controls.Add(Me.lblAnzahl)
        Me.PanelBearbeiten.Controls.Add(Me.lblRapZusatz)
        Me.PanelBearbeiten.Controls.Add(Me.Label3)
        Me.PanelBearbeiten.Controls.Add(Me.Label4)
        Me.PanelBearbeiten.Controls.Add(Me.lblAnsatzBetrag)
        Me.PanelBearbeiten.Controls.Add(Me.Label9)
        Me.PanelBearbeiten.Controls.Add(Me.lblProjektNr)
        Me.PanelBearbeiten.Controls.Add(Me.lblProjekt)
        Me.PanelBearbeiten.Controls.Add(Me.lblStd)
        Me.PanelBearbeiten.Controls.Add(Me.lblDatum)
        Me.PanelBearbeiten.Controls.Add(Me.PanelInfo)
        Me.PanelBearbeiten.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelBearbeiten.Location = New System.Drawing.Point(0, 239)
        Me.PanelBearbeiten.Name = "PanelBearbeiten"
        Me.PanelBearbeiten.Size = New System.Drawing.Size(1349, 350)
        Me.PanelBearbeiten.TabIndex = 32
        '
        'txtKommentar
        '
        Me.txtKommentar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKommentar.ContextMenuStrip = Me.cmsKommentar
        Me.txtKommentar.ForeColor = System.Drawing.Color.Black
        Me.txtKommentar.Location = New System.Drawing.Point(100, 232)
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(568, 108)
        Me.UltraSpellChecker.SetSpellCheckerSettings(Me.txtKommentar, New Infragistics.Win.UltraWinSpellChecker.SpellCheckerSettings(True))
        Me.txtKommentar.TabIndex = 18
        Me.txtKommentar.Text = ""
        '
        'cmsKommentar
        '
        Me.cmsKommentar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsKommentar1, Me.cmsKommentar2, Me.cmsKommentar3})
        Me.cmsKommentar.Name = "cmsKommentar"
        Me.cmsKommentar.Size = New System.Drawing.Size(149, 70)
        '
        'cmsKommentar1
        '
        Me.cmsKommentar1.Name = "cmsKommentar1"
        Me.cmsKommentar1.Size = New System.Drawing.Size(148, 22)
        Me.cmsKommentar1.Text = "&Ausschneiden"
        '
        'cmsKommentar2
        '
        Me.cmsKommentar2.Name = "cmsKommentar2"
        Me.cmsKommentar2.Size = New System.Drawing.Size(148, 22)
        Me.cmsKommentar2.Text = "&Kopieren"
        '
        'cmsKommentar3
        '
        Me.cmsKommentar3.Name = "cmsKommentar3"
        Me.cmsKommentar3.Size = New System.Drawing.Size(148, 22)
        Me.cmsKommentar3.Text = "&Einfügen"
        '
        'btnValidieren
        '
        Me.btnValidieren.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnValidieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnValidieren.ForeColor = System.Drawing.SystemColors.Control
        Me.btnValidieren.Image = CType(resources.GetObject("btnValidieren.Image"), System.Drawing.Image)
        Me.btnValidieren.Location = New System.Drawing.Point(674, 276)
        Me.btnValidieren.Name = "btnValidieren"
        Me.btnValidieren.Size = New System.Drawing.Size(25, 25)
        Me.btnValidieren.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.btnValidieren, "Wörterbuch-Rechtschreibprüfung")
        '
        'uneProAnzahl
        '
        Me.uneProAnzahl.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance5.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneProAnzahl.Appearance = Appearance5
        Me.uneProAnzahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneProAnzahl.Location = New System.Drawing.Point(526, 118)
        Me.uneProAnzahl.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneProAnzahl.Name = "uneProAnzahl"
        Me.uneProAnzahl.NullText = "0"
        Me.uneProAnzahl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneProAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneProAnzahl.Size = New System.Drawing.Size(72, 19)
        Me.uneProAnzahl.TabIndex = 261
        Me.uneProAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'lblProAnz
        '
        Me.lblProAnz.Location = New System.Drawing.Point(448, 118)
        Me.lblProAnz.Name = "lblProAnz"
        Me.lblProAnz.Size = New System.Drawing.Size(72, 20)
        Me.lblProAnz.TabIndex = 260
        Me.lblProAnz.Text = "pro Anzahl"
        Me.lblProAnz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneRabatt
        '
        Appearance6.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneRabatt.Appearance = Appearance6
        Me.uneRabatt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneRabatt.Enabled = False
        Me.uneRabatt.Location = New System.Drawing.Point(526, 96)
        Me.uneRabatt.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.uneRabatt.Name = "uneRabatt"
        Me.uneRabatt.NullText = "0"
        Me.uneRabatt.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneRabatt.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneRabatt.Size = New System.Drawing.Size(72, 19)
        Me.uneRabatt.TabIndex = 259
        Me.uneRabatt.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'lblRabatt
        '
        Me.lblRabatt.Location = New System.Drawing.Point(448, 95)
        Me.lblRabatt.Name = "lblRabatt"
        Me.lblRabatt.Size = New System.Drawing.Size(72, 20)
        Me.lblRabatt.TabIndex = 258
        Me.lblRabatt.Text = "Rabatt in %"
        Me.lblRabatt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAnhangNeu
        '
        Me.btnAnhangNeu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnhangNeu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnhangNeu.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnhangNeu.Image = CType(resources.GetObject("btnAnhangNeu.Image"), System.Drawing.Image)
        Me.btnAnhangNeu.Location = New System.Drawing.Point(650, 5)
        Me.btnAnhangNeu.Name = "btnAnhangNeu"
        Me.btnAnhangNeu.Size = New System.Drawing.Size(25, 25)
        Me.btnAnhangNeu.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.btnAnhangNeu, "Anhang einlesen")
        '
        'btnAnhang
        '
        Me.btnAnhang.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAnhang.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAnhang.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAnhang.Image = CType(resources.GetObject("btnAnhang.Image"), System.Drawing.Image)
        Me.btnAnhang.Location = New System.Drawing.Point(626, 5)
        Me.btnAnhang.Name = "btnAnhang"
        Me.btnAnhang.Size = New System.Drawing.Size(25, 25)
        Me.btnAnhang.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.btnAnhang, "Anhang anzeigen")
        '
        'btnProSuchen
        '
        Me.btnProSuchen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProSuchen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProSuchen.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProSuchen.Image = CType(resources.GetObject("btnProSuchen.Image"), System.Drawing.Image)
        Me.btnProSuchen.Location = New System.Drawing.Point(674, 27)
        Me.btnProSuchen.Name = "btnProSuchen"
        Me.btnProSuchen.Size = New System.Drawing.Size(25, 25)
        Me.btnProSuchen.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.btnProSuchen, "Projekt suchen")
        '
        'txtSaldo
        '
        Appearance7.ForeColorDisabled = System.Drawing.Color.Black
        Me.txtSaldo.Appearance = Appearance7
        Me.txtSaldo.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSaldo.Enabled = False
        Me.txtSaldo.Location = New System.Drawing.Point(526, 8)
        Me.txtSaldo.MaxLength = 2
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Size = New System.Drawing.Size(100, 19)
        Me.txtSaldo.TabIndex = 250
        '
        'uneFaktorBetrag
        '
        Appearance8.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneFaktorBetrag.Appearance = Appearance8
        Me.uneFaktorBetrag.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFaktorBetrag.Enabled = False
        Me.uneFaktorBetrag.Location = New System.Drawing.Point(526, 74)
        Me.uneFaktorBetrag.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.uneFaktorBetrag.Name = "uneFaktorBetrag"
        Me.uneFaktorBetrag.NullText = "0"
        Me.uneFaktorBetrag.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneFaktorBetrag.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneFaktorBetrag.Size = New System.Drawing.Size(72, 19)
        Me.uneFaktorBetrag.TabIndex = 249
        Me.uneFaktorBetrag.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'btnHeute
        '
        Me.btnHeute.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnHeute.Location = New System.Drawing.Point(385, 4)
        Me.btnHeute.Name = "btnHeute"
        Me.btnHeute.Size = New System.Drawing.Size(57, 23)
        Me.btnHeute.TabIndex = 23
        Me.btnHeute.Text = "&Heute"
        Me.ToolTip1.SetToolTip(Me.btnHeute, "Wechselt zur aktuellen Rapportnummer und dem letzten Eintrag des eingewählten Mi" & _
                "tarbeiters")
        Me.btnHeute.UseAppStyling = False
        Me.btnHeute.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cbAnzahlFesthalten
        '
        Me.cbAnzahlFesthalten.ButtonStyle = CType(2, Infragistics.Win.UIElementButtonStyle)
        Me.cbAnzahlFesthalten.Location = New System.Drawing.Point(674, 161)
        Me.cbAnzahlFesthalten.Name = "cbAnzahlFesthalten"
        Me.cbAnzahlFesthalten.Size = New System.Drawing.Size(38, 20)
        Me.cbAnzahlFesthalten.TabIndex = 29
        Me.cbAnzahlFesthalten.Text = "fix"
        Me.cbAnzahlFesthalten.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtZeitBis
        '
        Appearance9.ForeColorDisabled = System.Drawing.Color.Black
        Me.txtZeitBis.Appearance = Appearance9
        Me.txtZeitBis.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeitBis.InputMask = "{LOC}hh:mm"
        Me.txtZeitBis.Location = New System.Drawing.Point(283, 206)
        Me.txtZeitBis.Name = "txtZeitBis"
        Me.txtZeitBis.NonAutoSizeHeight = 20
        Me.txtZeitBis.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeitBis.Size = New System.Drawing.Size(45, 20)
        Me.txtZeitBis.TabIndex = 16
        Me.txtZeitBis.Text = "UltraMaskedEdit1"
        '
        'txtZeitVon
        '
        Appearance10.ForeColorDisabled = System.Drawing.Color.Black
        Me.txtZeitVon.Appearance = Appearance10
        Me.txtZeitVon.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.TimeOfDay
        Me.txtZeitVon.InputMask = "{LOC}hh:mm"
        Me.txtZeitVon.Location = New System.Drawing.Point(100, 206)
        Me.txtZeitVon.Name = "txtZeitVon"
        Me.txtZeitVon.NonAutoSizeHeight = 20
        Me.txtZeitVon.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZeitVon.Size = New System.Drawing.Size(45, 20)
        Me.txtZeitVon.TabIndex = 14
        Me.txtZeitVon.Text = "UltraMaskedEdit1"
        '
        'cbTextFest
        '
        Me.cbTextFest.Location = New System.Drawing.Point(674, 227)
        Me.cbTextFest.Name = "cbTextFest"
        Me.cbTextFest.Size = New System.Drawing.Size(38, 20)
        Me.cbTextFest.TabIndex = 30
        Me.cbTextFest.Text = "fix"
        Me.cbTextFest.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbLstFesthalten
        '
        Me.cbLstFesthalten.ButtonStyle = CType(2, Infragistics.Win.UIElementButtonStyle)
        Me.cbLstFesthalten.Location = New System.Drawing.Point(674, 73)
        Me.cbLstFesthalten.Name = "cbLstFesthalten"
        Me.cbLstFesthalten.Size = New System.Drawing.Size(38, 20)
        Me.cbLstFesthalten.TabIndex = 28
        Me.cbLstFesthalten.Text = "fix"
        Me.cbLstFesthalten.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRapZusatz
        '
        Appearance11.ForeColorDisabled = System.Drawing.Color.Black
        Me.txtRapZusatz.Appearance = Appearance11
        Me.txtRapZusatz.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtRapZusatz.Location = New System.Drawing.Point(100, 140)
        Me.txtRapZusatz.MaxLength = 4
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(45, 19)
        Me.txtRapZusatz.TabIndex = 10
        '
        'uneAnsatzBetrag
        '
        Appearance12.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneAnsatzBetrag.Appearance = Appearance12
        Me.uneAnsatzBetrag.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnsatzBetrag.Location = New System.Drawing.Point(283, 118)
        Me.uneAnsatzBetrag.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.uneAnsatzBetrag.Name = "uneAnsatzBetrag"
        Me.uneAnsatzBetrag.NullText = "0"
        Me.uneAnsatzBetrag.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnsatzBetrag.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnsatzBetrag.Size = New System.Drawing.Size(72, 19)
        Me.uneAnsatzBetrag.TabIndex = 109
        Me.uneAnsatzBetrag.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'cmbAnsatzNr
        '
        Me.cmbAnsatzNr.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance13.ForeColorDisabled = System.Drawing.Color.Black
        Me.cmbAnsatzNr.Appearance = Appearance13
        Me.cmbAnsatzNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAnsatzNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbAnsatzNr.HasMRUList = True
        ValueListItem10.DataValue = "ValueListItem0"
        ValueListItem10.DisplayText = "1"
        ValueListItem11.DataValue = "ValueListItem1"
        ValueListItem11.DisplayText = "2"
        ValueListItem12.DataValue = "ValueListItem2"
        ValueListItem12.DisplayText = "3"
        ValueListItem13.DataValue = "ValueListItem3"
        ValueListItem13.DisplayText = "4"
        ValueListItem14.DataValue = "ValueListItem4"
        ValueListItem14.DisplayText = "5"
        ValueListItem15.DataValue = "ValueListItem5"
        ValueListItem15.DisplayText = "6"
        ValueListItem16.DataValue = "ValueListItem6"
        ValueListItem16.DisplayText = "7"
        ValueListItem17.DataValue = "ValueListItem7"
        ValueListItem17.DisplayText = "8"
        ValueListItem18.DataValue = "ValueListItem8"
        ValueListItem18.DisplayText = "9"
        Me.cmbAnsatzNr.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem10, ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14, ValueListItem15, ValueListItem16, ValueListItem17, ValueListItem18})
        Me.cmbAnsatzNr.LimitToList = True
        Me.cmbAnsatzNr.Location = New System.Drawing.Point(100, 118)
        Me.cmbAnsatzNr.MaxLength = 50
        Me.cmbAnsatzNr.Name = "cmbAnsatzNr"
        Me.cmbAnsatzNr.Nullable = False
        Me.cmbAnsatzNr.Size = New System.Drawing.Size(45, 19)
        Me.cmbAnsatzNr.TabIndex = 108
        Me.cmbAnsatzNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbProjekteNummer
        '
        Me.cmbProjekteNummer.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance14.ForeColorDisabled = System.Drawing.Color.Black
        Me.cmbProjekteNummer.Appearance = Appearance14
        Me.cmbProjekteNummer.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteNummer.Location = New System.Drawing.Point(526, 30)
        Me.cmbProjekteNummer.MaxLength = 50
        Me.cmbProjekteNummer.Name = "cmbProjekteNummer"
        Me.cmbProjekteNummer.Size = New System.Drawing.Size(142, 19)
        Me.cmbProjekteNummer.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteNummer.TabIndex = 5
        Me.cmbProjekteNummer.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbProjekteCode
        '
        Me.cmbProjekteCode.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance15.ForeColorDisabled = System.Drawing.Color.Black
        Me.cmbProjekteCode.Appearance = Appearance15
        Me.cmbProjekteCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteCode.Location = New System.Drawing.Point(100, 30)
        Me.cmbProjekteCode.MaxLength = 50
        Me.cmbProjekteCode.MaxMRUItems = 8
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.Size = New System.Drawing.Size(342, 19)
        Me.cmbProjekteCode.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteCode.TabIndex = 4
        Me.cmbProjekteCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbLeistungscode
        '
        Me.cmbLeistungscode.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance16.ForeColorDisabled = System.Drawing.Color.Black
        Me.cmbLeistungscode.Appearance = Appearance16
        Me.cmbLeistungscode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbLeistungscode.Location = New System.Drawing.Point(100, 74)
        Me.cmbLeistungscode.MaxLength = 61
        Me.cmbLeistungscode.MaxMRUItems = 8
        Me.cmbLeistungscode.Name = "cmbLeistungscode"
        Me.cmbLeistungscode.Size = New System.Drawing.Size(342, 19)
        Me.cmbLeistungscode.TabIndex = 6
        Me.cmbLeistungscode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbLeistungsbezeichnung
        '
        Me.cmbLeistungsbezeichnung.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance17.ForeColorDisabled = System.Drawing.Color.Black
        Me.cmbLeistungsbezeichnung.Appearance = Appearance17
        Me.cmbLeistungsbezeichnung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbLeistungsbezeichnung.AutoSuggestFilterMode = Infragistics.Win.AutoSuggestFilterMode.Contains
        Me.cmbLeistungsbezeichnung.Location = New System.Drawing.Point(100, 96)
        Me.cmbLeistungsbezeichnung.MaxLength = 50
        Me.cmbLeistungsbezeichnung.Name = "cmbLeistungsbezeichnung"
        Me.cmbLeistungsbezeichnung.Size = New System.Drawing.Size(342, 19)
        Me.cmbLeistungsbezeichnung.TabIndex = 7
        Me.cmbLeistungsbezeichnung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneMinuten
        '
        Appearance18.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneMinuten.Appearance = Appearance18
        Me.uneMinuten.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMinuten.Location = New System.Drawing.Point(324, 162)
        Me.uneMinuten.MaskInput = "{LOC}-nn"
        Me.uneMinuten.MaxValue = 60
        Me.uneMinuten.MinValue = -60
        Me.uneMinuten.Name = "uneMinuten"
        Me.uneMinuten.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMinuten.Size = New System.Drawing.Size(32, 19)
        Me.uneMinuten.TabIndex = 13
        Me.uneMinuten.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneStunden
        '
        Appearance19.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneStunden.Appearance = Appearance19
        Me.uneStunden.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneStunden.Location = New System.Drawing.Point(283, 162)
        Me.uneStunden.MaskInput = "{LOC}-nnn"
        Me.uneStunden.MaxValue = 999
        Me.uneStunden.MinValue = -999
        Me.uneStunden.Name = "uneStunden"
        Me.uneStunden.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStunden.Size = New System.Drawing.Size(32, 19)
        Me.uneStunden.TabIndex = 12
        Me.uneStunden.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneAnzahlFW
        '
        Appearance20.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneAnzahlFW.Appearance = Appearance20
        Me.uneAnzahlFW.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzahlFW.Location = New System.Drawing.Point(100, 184)
        Me.uneAnzahlFW.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneAnzahlFW.Name = "uneAnzahlFW"
        Me.uneAnzahlFW.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnzahlFW.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahlFW.Size = New System.Drawing.Size(72, 19)
        Me.uneAnzahlFW.TabIndex = 18
        Me.uneAnzahlFW.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneAnzahl
        '
        Me.uneAnzahl.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance21.ForeColorDisabled = System.Drawing.Color.Black
        Me.uneAnzahl.Appearance = Appearance21
        Me.uneAnzahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzahl.Location = New System.Drawing.Point(100, 162)
        Me.uneAnzahl.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.NullText = "0"
        Me.uneAnzahl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahl.Size = New System.Drawing.Size(72, 19)
        Me.uneAnzahl.TabIndex = 11
        Me.uneAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'cmbWaehrung
        '
        Me.cmbWaehrung.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance22.ForeColorDisabled = System.Drawing.Color.Black
        Me.cmbWaehrung.Appearance = Appearance22
        Me.cmbWaehrung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbWaehrung.LimitToList = True
        Me.cmbWaehrung.Location = New System.Drawing.Point(283, 184)
        Me.cmbWaehrung.MaxLength = 10
        Me.cmbWaehrung.Name = "cmbWaehrung"
        Me.cmbWaehrung.Size = New System.Drawing.Size(73, 19)
        Me.cmbWaehrung.TabIndex = 19
        '
        'dtpRapDat
        '
        Me.dtpRapDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Appearance23.ForeColorDisabled = System.Drawing.Color.Black
        Me.dtpRapDat.Appearance = Appearance23
        Me.dtpRapDat.Location = New System.Drawing.Point(100, 8)
        Me.dtpRapDat.Name = "dtpRapDat"
        Me.dtpRapDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpRapDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpRapDat.TabIndex = 3
        Me.dtpRapDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblTag
        '
        Me.lblTag.Location = New System.Drawing.Point(198, 7)
        Me.lblTag.Name = "lblTag"
        Me.lblTag.Size = New System.Drawing.Size(69, 20)
        Me.lblTag.TabIndex = 248
        Me.lblTag.Text = "Wochentag"
        Me.lblTag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(448, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 20)
        Me.Label14.TabIndex = 245
        Me.Label14.Text = "Std. pro Tag"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTextKons
        '
        Me.btnTextKons.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTextKons.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTextKons.ForeColor = System.Drawing.SystemColors.Control
        Me.btnTextKons.Image = CType(resources.GetObject("btnTextKons.Image"), System.Drawing.Image)
        Me.btnTextKons.Location = New System.Drawing.Point(674, 246)
        Me.btnTextKons.Name = "btnTextKons"
        Me.btnTextKons.Size = New System.Drawing.Size(25, 25)
        Me.btnTextKons.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.btnTextKons, "Textkonserven abrufen/bearbeiten")
        '
        'lblMin
        '
        Me.lblMin.Location = New System.Drawing.Point(315, 161)
        Me.lblMin.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(15, 20)
        Me.lblMin.TabIndex = 242
        Me.lblMin.Text = "/"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBisZeit
        '
        Me.btnBisZeit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBisZeit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBisZeit.ForeColor = System.Drawing.SystemColors.Control
        Me.btnBisZeit.Image = CType(resources.GetObject("btnBisZeit.Image"), System.Drawing.Image)
        Me.btnBisZeit.Location = New System.Drawing.Point(330, 203)
        Me.btnBisZeit.Name = "btnBisZeit"
        Me.btnBisZeit.Size = New System.Drawing.Size(25, 25)
        Me.btnBisZeit.TabIndex = 17
        '
        'btnvonZeit
        '
        Me.btnvonZeit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnvonZeit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnvonZeit.ForeColor = System.Drawing.SystemColors.Control
        Me.btnvonZeit.Image = CType(resources.GetObject("btnvonZeit.Image"), System.Drawing.Image)
        Me.btnvonZeit.Location = New System.Drawing.Point(147, 203)
        Me.btnvonZeit.Name = "btnvonZeit"
        Me.btnvonZeit.Size = New System.Drawing.Size(25, 25)
        Me.btnvonZeit.TabIndex = 15
        '
        'lblAnsVon
        '
        Me.lblAnsVon.Location = New System.Drawing.Point(152, 117)
        Me.lblAnsVon.Name = "lblAnsVon"
        Me.lblAnsVon.Size = New System.Drawing.Size(32, 20)
        Me.lblAnsVon.TabIndex = 240
        Me.lblAnsVon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBemerkungen
        '
        Me.lblBemerkungen.ForeColor = System.Drawing.Color.Red
        Me.lblBemerkungen.Location = New System.Drawing.Point(100, 51)
        Me.lblBemerkungen.Name = "lblBemerkungen"
        Me.lblBemerkungen.Size = New System.Drawing.Size(584, 20)
        Me.lblBemerkungen.TabIndex = 239
        Me.lblBemerkungen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 20)
        Me.Label13.TabIndex = 238
        Me.Label13.Text = "Bemerkungen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFaktor
        '
        Me.lblFaktor.Location = New System.Drawing.Point(448, 73)
        Me.lblFaktor.Name = "lblFaktor"
        Me.lblFaktor.Size = New System.Drawing.Size(72, 20)
        Me.lblFaktor.TabIndex = 237
        Me.lblFaktor.Text = "Faktor"
        Me.lblFaktor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFW
        '
        Me.lblFW.Location = New System.Drawing.Point(8, 183)
        Me.lblFW.Name = "lblFW"
        Me.lblFW.Size = New System.Drawing.Size(88, 20)
        Me.lblFW.TabIndex = 235
        Me.lblFW.Text = "Anzahl FW"
        Me.lblFW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEinheit
        '
        Me.lblEinheit.Location = New System.Drawing.Point(173, 162)
        Me.lblEinheit.Name = "lblEinheit"
        Me.lblEinheit.Size = New System.Drawing.Size(33, 20)
        Me.lblEinheit.TabIndex = 234
        Me.lblEinheit.Text = "Std."
        Me.lblEinheit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKommentar
        '
        Me.lblKommentar.Location = New System.Drawing.Point(8, 227)
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Size = New System.Drawing.Size(88, 20)
        Me.lblKommentar.TabIndex = 233
        Me.lblKommentar.Text = "Kommentar"
        Me.lblKommentar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZeit
        '
        Me.lblZeit.Location = New System.Drawing.Point(8, 205)
        Me.lblZeit.Name = "lblZeit"
        Me.lblZeit.Size = New System.Drawing.Size(88, 20)
        Me.lblZeit.TabIndex = 232
        Me.lblZeit.Text = "Zeit von/bis"
        Me.lblZeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Location = New System.Drawing.Point(8, 161)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(86, 20)
        Me.lblAnzahl.TabIndex = 231
        Me.lblAnzahl.Text = "Anzahl"
        Me.lblAnzahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(8, 139)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(88, 20)
        Me.lblRapZusatz.TabIndex = 230
        Me.lblRapZusatz.Text = "Rapportjahr"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 20)
        Me.Label3.TabIndex = 229
        Me.Label3.Text = "Bezeichnung"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        Me.Label4.TabIndex = 228
        Me.Label4.Text = "Leistungscode"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnsatzBetrag
        '
        Me.lblAnsatzBetrag.Location = New System.Drawing.Point(213, 117)
        Me.lblAnsatzBetrag.Name = "lblAnsatzBetrag"
        Me.lblAnsatzBetrag.Size = New System.Drawing.Size(64, 20)
        Me.lblAnsatzBetrag.TabIndex = 227
        Me.lblAnsatzBetrag.Text = "bzw. Betrag"
        Me.lblAnsatzBetrag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 117)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 20)
        Me.Label9.TabIndex = 226
        Me.Label9.Text = "Std. Ansatz-Nr."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjektNr
        '
        Me.lblProjektNr.Location = New System.Drawing.Point(448, 29)
        Me.lblProjektNr.Name = "lblProjektNr"
        Me.lblProjektNr.Size = New System.Drawing.Size(88, 20)
        Me.lblProjektNr.TabIndex = 225
        Me.lblProjektNr.Text = "Projekt-Nr."
        Me.lblProjektNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjekt
        '
        Me.lblProjekt.Location = New System.Drawing.Point(8, 29)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(80, 20)
        Me.lblProjekt.TabIndex = 213
        Me.lblProjekt.Text = "Projekt"
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStd
        '
        Me.lblStd.Location = New System.Drawing.Point(213, 162)
        Me.lblStd.Name = "lblStd"
        Me.lblStd.Size = New System.Drawing.Size(51, 20)
        Me.lblStd.TabIndex = 236
        Me.lblStd.Text = "Std./Min."
        Me.lblStd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(8, 7)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(80, 20)
        Me.lblDatum.TabIndex = 33
        Me.lblDatum.Text = "Datum"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelInfo
        '
        Me.PanelInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelInfo.Controls.Add(Me.lblBudget)
        Me.PanelInfo.Controls.Add(Me.pbBudget)
        Me.PanelInfo.Controls.Add(Me.lblLim)
        Me.PanelInfo.Controls.Add(Me.pbLimite)
        Me.PanelInfo.Controls.Add(Me.lblProInfo)
        Me.PanelInfo.Location = New System.Drawing.Point(712, 8)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(632, 333)
        Me.PanelInfo.TabIndex = 244
        '
        'lblBudget
        '
        Me.lblBudget.AutoSize = True
        Me.lblBudget.Location = New System.Drawing.Point(222, 5)
        Me.lblBudget.Name = "lblBudget"
        Me.lblBudget.Size = New System.Drawing.Size(87, 13)
        Me.lblBudget.TabIndex = 3
        Me.lblBudget.Text = "Budget CHF in %"
        Me.lblBudget.Visible = False
        '
        'pbBudget
        '
        Me.pbBudget.Location = New System.Drawing.Point(314, 3)
        Me.pbBudget.Name = "pbBudget"
        Me.pbBudget.Size = New System.Drawing.Size(93, 15)
        Me.pbBudget.TabIndex = 2
        Me.pbBudget.Visible = False
        '
        'lblLim
        '
        Me.lblLim.AutoSize = True
        Me.lblLim.Location = New System.Drawing.Point(222, 27)
        Me.lblLim.Name = "lblLim"
        Me.lblLim.Size = New System.Drawing.Size(80, 13)
        Me.lblLim.TabIndex = 1
        Me.lblLim.Text = "Limite CHF in %"
        Me.lblLim.Visible = False
        '
        'pbLimite
        '
        Me.pbLimite.Location = New System.Drawing.Point(314, 25)
        Me.pbLimite.Name = "pbLimite"
        Me.pbLimite.Size = New System.Drawing.Size(93, 15)
        Me.pbLimite.TabIndex = 0
        Me.pbLimite.Visible = False
        '
        'lblProInfo
        '
        Me.lblProInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProInfo.Location = New System.Drawing.Point(3, 4)
        Me.lblProInfo.Name = "lblProInfo"
        Me.lblProInfo.Size = New System.Drawing.Size(221, 327)
        Me.lblProInfo.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.cmbGJahr)
        Me.TabPage2.Controls.Add(Me.cmbKurzzeichen1)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.lblGJahr)
        Me.TabPage2.Controls.Add(Me.lblText0)
        Me.TabPage2.Controls.Add(Me.lblText02)
        Me.TabPage2.Controls.Add(Me.lblText01)
        Me.TabPage2.Controls.Add(Me.lblText62)
        Me.TabPage2.Controls.Add(Me.lblText52)
        Me.TabPage2.Controls.Add(Me.lblText42)
        Me.TabPage2.Controls.Add(Me.lblText61)
        Me.TabPage2.Controls.Add(Me.lblText51)
        Me.TabPage2.Controls.Add(Me.lblText41)
        Me.TabPage2.Controls.Add(Me.lblText3)
        Me.TabPage2.Controls.Add(Me.lblText32)
        Me.TabPage2.Controls.Add(Me.lblText22)
        Me.TabPage2.Controls.Add(Me.lblText31)
        Me.TabPage2.Controls.Add(Me.lblText21)
        Me.TabPage2.Controls.Add(Me.lblText1)
        Me.TabPage2.Controls.Add(Me.lblText6)
        Me.TabPage2.Controls.Add(Me.lblText5)
        Me.TabPage2.Controls.Add(Me.lblText4)
        Me.TabPage2.Controls.Add(Me.lblText2)
        Me.TabPage2.Controls.Add(Me.lblText12)
        Me.TabPage2.Controls.Add(Me.lblText11)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1349, 583)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Übersicht Mitarbeiter"
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnClose1.Location = New System.Drawing.Point(88, 8)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 0
        Me.btnClose1.Text = "&Schliessen"
        Me.btnClose1.UseAppStyling = False
        Me.btnClose1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbGJahr
        '
        Me.cmbGJahr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbGJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbGJahr.LimitToList = True
        Me.cmbGJahr.Location = New System.Drawing.Point(88, 65)
        Me.cmbGJahr.MaxLength = 50
        Me.cmbGJahr.Name = "cmbGJahr"
        Me.cmbGJahr.Size = New System.Drawing.Size(96, 19)
        Me.cmbGJahr.TabIndex = 2
        Me.cmbGJahr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbKurzzeichen1
        '
        Me.cmbKurzzeichen1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbKurzzeichen1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbKurzzeichen1.LimitToList = True
        Me.cmbKurzzeichen1.Location = New System.Drawing.Point(88, 40)
        Me.cmbKurzzeichen1.MaxLength = 50
        Me.cmbKurzzeichen1.Name = "cmbKurzzeichen1"
        Me.cmbKurzzeichen1.Size = New System.Drawing.Size(96, 19)
        Me.cmbKurzzeichen1.TabIndex = 1
        Me.cmbKurzzeichen1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.uneRapNr1)
        Me.GroupBox2.Controls.Add(Me.dtpBisDat)
        Me.GroupBox2.Controls.Add(Me.RBZeitbereich)
        Me.GroupBox2.Controls.Add(Me.dtpVonDat)
        Me.GroupBox2.Controls.Add(Me.RBRapportNr)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(200, 20)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(392, 72)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Zeitbereich"
        '
        'uneRapNr1
        '
        Me.uneRapNr1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneRapNr1.Location = New System.Drawing.Point(118, 19)
        Me.uneRapNr1.MaskInput = "{LOC}nnnnnnnn"
        Me.uneRapNr1.Name = "uneRapNr1"
        Me.uneRapNr1.NullText = "0"
        Me.uneRapNr1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneRapNr1.Size = New System.Drawing.Size(92, 19)
        Me.uneRapNr1.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneRapNr1.TabIndex = 6
        Me.uneRapNr1.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.uneRapNr1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpBisDat.Location = New System.Drawing.Point(251, 42)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 8
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'RBZeitbereich
        '
        Me.RBZeitbereich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBZeitbereich.Location = New System.Drawing.Point(16, 40)
        Me.RBZeitbereich.Name = "RBZeitbereich"
        Me.RBZeitbereich.Size = New System.Drawing.Size(96, 24)
        Me.RBZeitbereich.TabIndex = 5
        Me.RBZeitbereich.Text = "Zeitbereich"
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpVonDat.Location = New System.Drawing.Point(118, 42)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 7
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'RBRapportNr
        '
        Me.RBRapportNr.Checked = True
        Me.RBRapportNr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RBRapportNr.Location = New System.Drawing.Point(16, 16)
        Me.RBRapportNr.Name = "RBRapportNr"
        Me.RBRapportNr.Size = New System.Drawing.Size(88, 24)
        Me.RBRapportNr.TabIndex = 4
        Me.RBRapportNr.TabStop = True
        Me.RBRapportNr.Text = "Rapport-Nr."
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(216, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 20)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "bis"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGJahr
        '
        Me.lblGJahr.Location = New System.Drawing.Point(8, 64)
        Me.lblGJahr.Name = "lblGJahr"
        Me.lblGJahr.Size = New System.Drawing.Size(80, 20)
        Me.lblGJahr.TabIndex = 224
        Me.lblGJahr.Text = "Geschäftsjahr"
        Me.lblGJahr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText0
        '
        Me.lblText0.Location = New System.Drawing.Point(8, 112)
        Me.lblText0.Name = "lblText0"
        Me.lblText0.Size = New System.Drawing.Size(432, 20)
        Me.lblText0.TabIndex = 53
        Me.lblText0.Text = "Arbeitszeit R-Nr "
        Me.lblText0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText02
        '
        Me.lblText02.Location = New System.Drawing.Point(544, 112)
        Me.lblText02.Name = "lblText02"
        Me.lblText02.Size = New System.Drawing.Size(48, 20)
        Me.lblText02.TabIndex = 52
        Me.lblText02.Text = "Std."
        Me.lblText02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText01
        '
        Me.lblText01.Location = New System.Drawing.Point(448, 112)
        Me.lblText01.Name = "lblText01"
        Me.lblText01.Size = New System.Drawing.Size(88, 20)
        Me.lblText01.TabIndex = 51
        Me.lblText01.Text = "0.00"
        Me.lblText01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblText62
        '
        Me.lblText62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText62.Location = New System.Drawing.Point(544, 280)
        Me.lblText62.Name = "lblText62"
        Me.lblText62.Size = New System.Drawing.Size(48, 20)
        Me.lblText62.TabIndex = 50
        Me.lblText62.Text = "Std."
        Me.lblText62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText52
        '
        Me.lblText52.Location = New System.Drawing.Point(544, 256)
        Me.lblText52.Name = "lblText52"
        Me.lblText52.Size = New System.Drawing.Size(48, 20)
        Me.lblText52.TabIndex = 49
        Me.lblText52.Text = "Std."
        Me.lblText52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText42
        '
        Me.lblText42.Location = New System.Drawing.Point(544, 232)
        Me.lblText42.Name = "lblText42"
        Me.lblText42.Size = New System.Drawing.Size(48, 20)
        Me.lblText42.TabIndex = 48
        Me.lblText42.Text = "Std."
        Me.lblText42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText61
        '
        Me.lblText61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText61.Location = New System.Drawing.Point(448, 280)
        Me.lblText61.Name = "lblText61"
        Me.lblText61.Size = New System.Drawing.Size(88, 20)
        Me.lblText61.TabIndex = 47
        Me.lblText61.Text = "0.00"
        Me.lblText61.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblText51
        '
        Me.lblText51.Location = New System.Drawing.Point(448, 256)
        Me.lblText51.Name = "lblText51"
        Me.lblText51.Size = New System.Drawing.Size(88, 20)
        Me.lblText51.TabIndex = 46
        Me.lblText51.Text = "0.00"
        Me.lblText51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblText41
        '
        Me.lblText41.Location = New System.Drawing.Point(448, 232)
        Me.lblText41.Name = "lblText41"
        Me.lblText41.Size = New System.Drawing.Size(88, 20)
        Me.lblText41.TabIndex = 45
        Me.lblText41.Text = "0.00"
        Me.lblText41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblText3
        '
        Me.lblText3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText3.Location = New System.Drawing.Point(8, 192)
        Me.lblText3.Name = "lblText3"
        Me.lblText3.Size = New System.Drawing.Size(360, 20)
        Me.lblText3.TabIndex = 44
        Me.lblText3.Text = "Überstunden oder leer"
        Me.lblText3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText32
        '
        Me.lblText32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText32.Location = New System.Drawing.Point(544, 192)
        Me.lblText32.Name = "lblText32"
        Me.lblText32.Size = New System.Drawing.Size(48, 20)
        Me.lblText32.TabIndex = 43
        Me.lblText32.Text = "Std."
        Me.lblText32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText22
        '
        Me.lblText22.Location = New System.Drawing.Point(544, 168)
        Me.lblText22.Name = "lblText22"
        Me.lblText22.Size = New System.Drawing.Size(48, 20)
        Me.lblText22.TabIndex = 42
        Me.lblText22.Text = "Std."
        Me.lblText22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText31
        '
        Me.lblText31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText31.Location = New System.Drawing.Point(448, 192)
        Me.lblText31.Name = "lblText31"
        Me.lblText31.Size = New System.Drawing.Size(88, 20)
        Me.lblText31.TabIndex = 41
        Me.lblText31.Text = "0.00"
        Me.lblText31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblText21
        '
        Me.lblText21.Location = New System.Drawing.Point(448, 168)
        Me.lblText21.Name = "lblText21"
        Me.lblText21.Size = New System.Drawing.Size(88, 20)
        Me.lblText21.TabIndex = 40
        Me.lblText21.Text = "0.00"
        Me.lblText21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblText1
        '
        Me.lblText1.Location = New System.Drawing.Point(8, 144)
        Me.lblText1.Name = "lblText1"
        Me.lblText1.Size = New System.Drawing.Size(432, 20)
        Me.lblText1.TabIndex = 39
        Me.lblText1.Text = "Zeitbereich"
        Me.lblText1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText6
        '
        Me.lblText6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText6.Location = New System.Drawing.Point(8, 280)
        Me.lblText6.Name = "lblText6"
        Me.lblText6.Size = New System.Drawing.Size(360, 20)
        Me.lblText6.TabIndex = 38
        Me.lblText6.Text = "noch zu beziehen"
        Me.lblText6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText5
        '
        Me.lblText5.Location = New System.Drawing.Point(8, 256)
        Me.lblText5.Name = "lblText5"
        Me.lblText5.Size = New System.Drawing.Size(312, 20)
        Me.lblText5.TabIndex = 37
        Me.lblText5.Text = "bereits bezogen"
        Me.lblText5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText4
        '
        Me.lblText4.Location = New System.Drawing.Point(8, 232)
        Me.lblText4.Name = "lblText4"
        Me.lblText4.Size = New System.Drawing.Size(320, 20)
        Me.lblText4.TabIndex = 36
        Me.lblText4.Text = "Ferienguthaben"
        Me.lblText4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText2
        '
        Me.lblText2.Location = New System.Drawing.Point(8, 168)
        Me.lblText2.Name = "lblText2"
        Me.lblText2.Size = New System.Drawing.Size(432, 20)
        Me.lblText2.TabIndex = 35
        Me.lblText2.Text = "Soll-Zeit oder Info keine Soll-Zeit"
        Me.lblText2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText12
        '
        Me.lblText12.Location = New System.Drawing.Point(544, 144)
        Me.lblText12.Name = "lblText12"
        Me.lblText12.Size = New System.Drawing.Size(48, 20)
        Me.lblText12.TabIndex = 34
        Me.lblText12.Text = "Std."
        Me.lblText12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblText11
        '
        Me.lblText11.Location = New System.Drawing.Point(448, 144)
        Me.lblText11.Name = "lblText11"
        Me.lblText11.Size = New System.Drawing.Size(88, 20)
        Me.lblText11.TabIndex = 33
        Me.lblText11.Text = "0.00"
        Me.lblText11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Kurzzeichen"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UltraSpellChecker
        '
        Me.UltraSpellChecker.ContainingControl = Me
        Me.UltraSpellChecker.Dictionary = ""
        Me.UltraSpellChecker.Mode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.AllAtOnce
        Me.UltraSpellChecker.SpellOptions.LanguageParser = Infragistics.Win.UltraWinSpellChecker.LanguageType.MultipleLanguages
        Me.UltraSpellChecker.UserDictionary = ""
        '
        'cmnuRapBe
        '
        Me.cmnuRapBe.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuZeitAusEin, Me.mnuTageszeitEinAus, Me.mnuZeitStdMin, Me.mnuFWAusEin, Me.mnuProInfoAusEin, Me.mnuProVorschau, Me.MenuItem1, Me.mnuTabProNr, Me.mnuTabAnsNr, Me.mnuTabAnsBet, Me.mnuTabLstBez, Me.MenuItem2, Me.mnuJJJJKW, Me.MenuItem3, Me.mnuTextkonserven})
        '
        'mnuZeitAusEin
        '
        Me.mnuZeitAusEin.Index = 0
        Me.mnuZeitAusEin.Text = "Zeit aus/ein"
        '
        'mnuTageszeitEinAus
        '
        Me.mnuTageszeitEinAus.Index = 1
        Me.mnuTageszeitEinAus.Text = "Tageszeiten aus/ein"
        '
        'mnuZeitStdMin
        '
        Me.mnuZeitStdMin.Index = 2
        Me.mnuZeitStdMin.Text = "Zeit in Stunden/Minuten"
        '
        'mnuFWAusEin
        '
        Me.mnuFWAusEin.Index = 3
        Me.mnuFWAusEin.Text = "Anzahl in FW aus/ein"
        '
        'mnuProInfoAusEin
        '
        Me.mnuProInfoAusEin.Index = 4
        Me.mnuProInfoAusEin.Text = "Projektinfo"
        '
        'mnuProVorschau
        '
        Me.mnuProVorschau.Index = 5
        Me.mnuProVorschau.Text = "ProjektVorschau"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 6
        Me.MenuItem1.Text = "-"
        '
        'mnuTabProNr
        '
        Me.mnuTabProNr.Index = 7
        Me.mnuTabProNr.Text = "Tabulator Projekt-Nr."
        '
        'mnuTabAnsNr
        '
        Me.mnuTabAnsNr.Index = 8
        Me.mnuTabAnsNr.Text = "Tabulator Ansatz-Nr."
        '
        'mnuTabAnsBet
        '
        Me.mnuTabAnsBet.Index = 9
        Me.mnuTabAnsBet.Text = "Tabulator Ansatz-Betrag"
        '
        'mnuTabLstBez
        '
        Me.mnuTabLstBez.Index = 10
        Me.mnuTabLstBez.Text = "Tabulator Leistungsbezeichnung"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 11
        Me.MenuItem2.Text = "-"
        '
        'mnuJJJJKW
        '
        Me.mnuJJJJKW.Enabled = False
        Me.mnuJJJJKW.Index = 12
        Me.mnuJJJJKW.Text = "Jahr und Kalenderwoche aus/ein"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 13
        Me.MenuItem3.Text = "-"
        '
        'mnuTextkonserven
        '
        Me.mnuTextkonserven.Index = 14
        Me.mnuTextkonserven.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mnuTextkonserven.Text = "Textkonserven"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 609)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1359, 23)
        Me.StatusStrip1.TabIndex = 280
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 22)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(125, 22)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 22)
        Me.ToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmRapporteUebersicht
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1359, 632)
        Me.ContextMenu = Me.cmnuRapBe
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1000, 670)
        Me.Name = "frmRapporteUebersicht"
        Me.Text = "Rapporte"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.PanelTageszeiten.ResumeLayout(False)
        Me.PanelTageszeiten.PerformLayout()
        CType(Me.txtSaldoTageszeiten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUebersicht.ResumeLayout(False)
        Me.PanelUebersicht.PerformLayout()
        Me.cmsGrid.ResumeLayout(False)
        CType(Me.cbRapportFensterProgrammStartAus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneRapNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbKurzzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.PanelBearbeiten.ResumeLayout(False)
        Me.PanelBearbeiten.PerformLayout()
        Me.cmsKommentar.ResumeLayout(False)
        CType(Me.uneProAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneRabatt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSaldo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFaktorBetrag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAnzahlFesthalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTextFest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLstFesthalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnsatzBetrag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAnsatzNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLeistungscode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLeistungsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMinuten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStunden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahlFW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpRapDat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInfo.ResumeLayout(False)
        Me.PanelInfo.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.cmbGJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbKurzzeichen1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.uneRapNr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraSpellChecker, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
