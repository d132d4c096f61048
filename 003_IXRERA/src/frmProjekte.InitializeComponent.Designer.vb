Partial Class frmProjekte
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjekte))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cbMitGesp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.txtProjektNummer = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtProjektCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.lblProjektNr = New System.Windows.Forms.Label()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.umeDatEnde = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblEnde = New System.Windows.Forms.Label()
        Me.umeDatMut = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnMitarbeiter = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lbProjektMitarbeiter = New System.Windows.Forms.ListBox()
        Me.lblEroeffnung = New System.Windows.Forms.Label()
        Me.umeDatEroeffnung = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtRabattLeistungen = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtRabattRechnungen = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblRabattLeistungen = New System.Windows.Forms.Label()
        Me.lblRabattRechnungen = New System.Windows.Forms.Label()
        Me.cmbLeistungenGruppen = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtBemerkung6 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung5 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblRapZusatz2 = New System.Windows.Forms.Label()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblRapZusatz = New System.Windows.Forms.Label()
        Me.cbProjektGesperrt = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbKeineMWST = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnProNr = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton()
        Me.cmbAnsatz = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbMitarbeiter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbWaehrung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtLimite = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtBudget = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtLimiteStd = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtBudgetStd = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtAnsatzBetrag = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtBemerkung4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFibu = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPersKonto = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtProNr = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtProCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.KnopfSesamFibu = New System.Windows.Forms.Button()
        Me.KnopfSesamPK = New System.Windows.Forms.Button()
        Me.btnDrucken = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbProjektLeistungen = New System.Windows.Forms.ListBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbProjektGruppen = New System.Windows.Forms.ListBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblAdresse = New System.Windows.Forms.Label()
        Me.btnLeistungen = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblProGru = New System.Windows.Forms.Label()
        Me.btnProGru = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblProjektNr2 = New System.Windows.Forms.Label()
        Me.btnLast1 = New System.Windows.Forms.Button()
        Me.btnFirst1 = New System.Windows.Forms.Button()
        Me.btnPrev1 = New System.Windows.Forms.Button()
        Me.btnNext1 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAdresse = New System.Windows.Forms.Button()
        Me.lblProjekt2 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtSucheCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnClose2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnChange2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnAlle2 = New System.Windows.Forms.Button()
        Me.lblCode2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.cbMitGesp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProjektNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProjektCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.umeDatEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.umeDatMut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.umeDatEroeffnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRabattLeistungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRabattRechnungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLeistungenGruppen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbProjektGesperrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbKeineMWST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAnsatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLimite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBudget, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLimiteStd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBudgetStd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatzBetrag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFibu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPersKonto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.txtSucheCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1084, 574)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cbMitGesp)
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnDel)
        Me.TabPage1.Controls.Add(Me.btnNeu)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.txtProjektNummer)
        Me.TabPage1.Controls.Add(Me.txtProjektCode)
        Me.TabPage1.Controls.Add(Me.btnAlle)
        Me.TabPage1.Controls.Add(Me.lblProjektNr)
        Me.TabPage1.Controls.Add(Me.lblProjekt)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1076, 548)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Übersicht"
        '
        'cbMitGesp
        '
        Me.cbMitGesp.AutoSize = True
        Me.cbMitGesp.Location = New System.Drawing.Point(996, 9)
        Me.cbMitGesp.Name = "cbMitGesp"
        Me.cbMitGesp.Size = New System.Drawing.Size(163, 17)
        Me.cbMitGesp.TabIndex = 28
        Me.cbMitGesp.Text = "gesperrte Projekte anzeigen"
        Me.cbMitGesp.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(915, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 27
        Me.btnClose.Text = "&Schliessen"
        Me.ToolTip1.SetToolTip(Me.btnClose, "Fenster schliessen")
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnDel.Location = New System.Drawing.Point(834, 7)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 26
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnNeu.Location = New System.Drawing.Point(672, 7)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 24
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnOK.Location = New System.Drawing.Point(753, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 25
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtProjektNummer
        '
        Me.txtProjektNummer.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtProjektNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProjektNummer.Location = New System.Drawing.Point(535, 9)
        Me.txtProjektNummer.MaxLength = 14
        Me.txtProjektNummer.Name = "txtProjektNummer"
        Me.txtProjektNummer.Size = New System.Drawing.Size(103, 19)
        Me.txtProjektNummer.TabIndex = 1
        '
        'txtProjektCode
        '
        Me.txtProjektCode.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtProjektCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProjektCode.Location = New System.Drawing.Point(80, 9)
        Me.txtProjektCode.MaxLength = 50
        Me.txtProjektCode.Name = "txtProjektCode"
        Me.txtProjektCode.Size = New System.Drawing.Size(370, 19)
        Me.txtProjektCode.TabIndex = 0
        '
        'btnAlle
        '
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(643, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnAlle, "Auswahl löschen")
        '
        'lblProjektNr
        '
        Me.lblProjektNr.Location = New System.Drawing.Point(455, 8)
        Me.lblProjektNr.Name = "lblProjektNr"
        Me.lblProjektNr.Size = New System.Drawing.Size(88, 20)
        Me.lblProjektNr.TabIndex = 23
        Me.lblProjektNr.Text = "Projekt-Nr."
        Me.lblProjektNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjekt
        '
        Me.lblProjekt.Location = New System.Drawing.Point(8, 8)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(48, 20)
        Me.lblProjekt.TabIndex = 22
        Me.lblProjekt.Text = "Projekt"
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.umeDatEnde)
        Me.TabPage2.Controls.Add(Me.lblEnde)
        Me.TabPage2.Controls.Add(Me.umeDatMut)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.btnMitarbeiter)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.lblEroeffnung)
        Me.TabPage2.Controls.Add(Me.umeDatEroeffnung)
        Me.TabPage2.Controls.Add(Me.txtRabattLeistungen)
        Me.TabPage2.Controls.Add(Me.txtRabattRechnungen)
        Me.TabPage2.Controls.Add(Me.lblRabattLeistungen)
        Me.TabPage2.Controls.Add(Me.lblRabattRechnungen)
        Me.TabPage2.Controls.Add(Me.cmbLeistungenGruppen)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.txtBemerkung6)
        Me.TabPage2.Controls.Add(Me.txtBemerkung5)
        Me.TabPage2.Controls.Add(Me.lblRapZusatz2)
        Me.TabPage2.Controls.Add(Me.txtRapZusatz)
        Me.TabPage2.Controls.Add(Me.lblRapZusatz)
        Me.TabPage2.Controls.Add(Me.cbProjektGesperrt)
        Me.TabPage2.Controls.Add(Me.cbKeineMWST)
        Me.TabPage2.Controls.Add(Me.btnProNr)
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        Me.TabPage2.Controls.Add(Me.cmbAnsatz)
        Me.TabPage2.Controls.Add(Me.cmbAbteilung)
        Me.TabPage2.Controls.Add(Me.cmbMitarbeiter)
        Me.TabPage2.Controls.Add(Me.cmbWaehrung)
        Me.TabPage2.Controls.Add(Me.txtLimite)
        Me.TabPage2.Controls.Add(Me.txtBudget)
        Me.TabPage2.Controls.Add(Me.txtLimiteStd)
        Me.TabPage2.Controls.Add(Me.txtBudgetStd)
        Me.TabPage2.Controls.Add(Me.txtAnsatzBetrag)
        Me.TabPage2.Controls.Add(Me.txtBemerkung4)
        Me.TabPage2.Controls.Add(Me.txtBemerkung3)
        Me.TabPage2.Controls.Add(Me.txtBemerkung2)
        Me.TabPage2.Controls.Add(Me.txtBemerkung1)
        Me.TabPage2.Controls.Add(Me.txtFibu)
        Me.TabPage2.Controls.Add(Me.txtPersKonto)
        Me.TabPage2.Controls.Add(Me.txtProNr)
        Me.TabPage2.Controls.Add(Me.txtProCode)
        Me.TabPage2.Controls.Add(Me.KnopfSesamFibu)
        Me.TabPage2.Controls.Add(Me.KnopfSesamPK)
        Me.TabPage2.Controls.Add(Me.btnDrucken)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Controls.Add(Me.btnLeistungen)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.lblProGru)
        Me.TabPage2.Controls.Add(Me.btnProGru)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.lblProjektNr2)
        Me.TabPage2.Controls.Add(Me.btnLast1)
        Me.TabPage2.Controls.Add(Me.btnFirst1)
        Me.TabPage2.Controls.Add(Me.btnPrev1)
        Me.TabPage2.Controls.Add(Me.btnNext1)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.btnAdresse)
        Me.TabPage2.Controls.Add(Me.lblProjekt2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(1076, 548)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detail"
        '
        'umeDatEnde
        '
        Me.umeDatEnde.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.umeDatEnde.Location = New System.Drawing.Point(450, 161)
        Me.umeDatEnde.Name = "umeDatEnde"
        Me.umeDatEnde.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.umeDatEnde.Size = New System.Drawing.Size(86, 19)
        Me.umeDatEnde.TabIndex = 10
        Me.umeDatEnde.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblEnde
        '
        Me.lblEnde.Location = New System.Drawing.Point(320, 160)
        Me.lblEnde.Name = "lblEnde"
        Me.lblEnde.Size = New System.Drawing.Size(89, 20)
        Me.lblEnde.TabIndex = 267
        Me.lblEnde.Text = "Abschluss"
        Me.lblEnde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'umeDatMut
        '
        Me.umeDatMut.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.umeDatMut.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.umeDatMut.Enabled = False
        Me.umeDatMut.Location = New System.Drawing.Point(147, 528)
        Me.umeDatMut.MaskInput = "{LOC}mm/dd/yyyy hh:mm:ss tt"
        Me.umeDatMut.Name = "umeDatMut"
        Me.umeDatMut.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.umeDatMut.Size = New System.Drawing.Size(115, 19)
        Me.umeDatMut.TabIndex = 29
        Me.umeDatMut.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 527)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(74, 20)
        Me.Label18.TabIndex = 266
        Me.Label18.Text = "geändert am"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(622, 403)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 20)
        Me.Label24.TabIndex = 181
        Me.Label24.Text = "Mitarbeiter"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMitarbeiter
        '
        Me.btnMitarbeiter.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMitarbeiter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMitarbeiter.ForeColor = System.Drawing.SystemColors.Control
        Me.btnMitarbeiter.Image = CType(resources.GetObject("btnMitarbeiter.Image"), System.Drawing.Image)
        Me.btnMitarbeiter.Location = New System.Drawing.Point(1033, 403)
        Me.btnMitarbeiter.Name = "btnMitarbeiter"
        Me.btnMitarbeiter.Size = New System.Drawing.Size(25, 25)
        Me.btnMitarbeiter.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.btnMitarbeiter, "Mitarbeiter die Leistungen darauf erfassen können  (ab User 5 eingeschränkt)")
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.lbProjektMitarbeiter)
        Me.Panel4.Location = New System.Drawing.Point(741, 404)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(288, 118)
        Me.Panel4.TabIndex = 180
        '
        'lbProjektMitarbeiter
        '
        Me.lbProjektMitarbeiter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbProjektMitarbeiter.BackColor = System.Drawing.SystemColors.Control
        Me.lbProjektMitarbeiter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbProjektMitarbeiter.Location = New System.Drawing.Point(8, 3)
        Me.lbProjektMitarbeiter.Name = "lbProjektMitarbeiter"
        Me.lbProjektMitarbeiter.Size = New System.Drawing.Size(272, 104)
        Me.lbProjektMitarbeiter.TabIndex = 152
        Me.lbProjektMitarbeiter.TabStop = False
        '
        'lblEroeffnung
        '
        Me.lblEroeffnung.Location = New System.Drawing.Point(320, 136)
        Me.lblEroeffnung.Name = "lblEroeffnung"
        Me.lblEroeffnung.Size = New System.Drawing.Size(89, 20)
        Me.lblEroeffnung.TabIndex = 173
        Me.lblEroeffnung.Text = "Eingang"
        Me.lblEroeffnung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'umeDatEroeffnung
        '
        Me.umeDatEroeffnung.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.umeDatEroeffnung.Location = New System.Drawing.Point(450, 137)
        Me.umeDatEroeffnung.Name = "umeDatEroeffnung"
        Me.umeDatEroeffnung.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.umeDatEroeffnung.Size = New System.Drawing.Size(86, 19)
        Me.umeDatEroeffnung.TabIndex = 8
        Me.umeDatEroeffnung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRabattLeistungen
        '
        Me.txtRabattLeistungen.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtRabattLeistungen.Location = New System.Drawing.Point(147, 503)
        Me.txtRabattLeistungen.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.txtRabattLeistungen.Name = "txtRabattLeistungen"
        Me.txtRabattLeistungen.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtRabattLeistungen.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRabattLeistungen.Size = New System.Drawing.Size(86, 19)
        Me.txtRabattLeistungen.TabIndex = 28
        Me.txtRabattLeistungen.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'txtRabattRechnungen
        '
        Me.txtRabattRechnungen.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtRabattRechnungen.Location = New System.Drawing.Point(147, 478)
        Me.txtRabattRechnungen.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.txtRabattRechnungen.Name = "txtRabattRechnungen"
        Me.txtRabattRechnungen.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtRabattRechnungen.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRabattRechnungen.Size = New System.Drawing.Size(86, 19)
        Me.txtRabattRechnungen.TabIndex = 26
        Me.txtRabattRechnungen.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'lblRabattLeistungen
        '
        Me.lblRabattLeistungen.Location = New System.Drawing.Point(8, 500)
        Me.lblRabattLeistungen.Name = "lblRabattLeistungen"
        Me.lblRabattLeistungen.Size = New System.Drawing.Size(146, 20)
        Me.lblRabattLeistungen.TabIndex = 171
        Me.lblRabattLeistungen.Text = "Rabatt in % auf Leistungen"
        Me.lblRabattLeistungen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRabattRechnungen
        '
        Me.lblRabattRechnungen.Location = New System.Drawing.Point(8, 477)
        Me.lblRabattRechnungen.Name = "lblRabattRechnungen"
        Me.lblRabattRechnungen.Size = New System.Drawing.Size(138, 20)
        Me.lblRabattRechnungen.TabIndex = 170
        Me.lblRabattRechnungen.Text = "Rabatt in % auf Faktura"
        Me.lblRabattRechnungen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLeistungenGruppen
        '
        Me.cmbLeistungenGruppen.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbLeistungenGruppen.LimitToList = True
        Me.cmbLeistungenGruppen.Location = New System.Drawing.Point(741, 257)
        Me.cmbLeistungenGruppen.MaxLength = 30
        Me.cmbLeistungenGruppen.Name = "cmbLeistungenGruppen"
        Me.cmbLeistungenGruppen.Size = New System.Drawing.Size(288, 19)
        Me.cmbLeistungenGruppen.TabIndex = 32
        Me.cmbLeistungenGruppen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(622, 279)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 20)
        Me.Label22.TabIndex = 169
        Me.Label22.Text = "Leistungen"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 452)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(125, 20)
        Me.Label21.TabIndex = 168
        Me.Label21.Text = "Bem. Fakturierung 2"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 403)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(125, 20)
        Me.Label20.TabIndex = 167
        Me.Label20.Text = "Bem. Rapportierung 2"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBemerkung6
        '
        Me.txtBemerkung6.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung6.Location = New System.Drawing.Point(147, 453)
        Me.txtBemerkung6.MaxLength = 100
        Me.txtBemerkung6.Name = "txtBemerkung6"
        Me.txtBemerkung6.Size = New System.Drawing.Size(469, 19)
        Me.txtBemerkung6.TabIndex = 25
        Me.txtBemerkung6.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDI
        '
        'txtBemerkung5
        '
        Me.txtBemerkung5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung5.Location = New System.Drawing.Point(147, 429)
        Me.txtBemerkung5.MaxLength = 100
        Me.txtBemerkung5.Name = "txtBemerkung5"
        Me.txtBemerkung5.Size = New System.Drawing.Size(469, 19)
        Me.txtBemerkung5.TabIndex = 24
        Me.txtBemerkung5.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDI
        '
        'lblRapZusatz2
        '
        Me.lblRapZusatz2.Location = New System.Drawing.Point(500, 478)
        Me.lblRapZusatz2.Name = "lblRapZusatz2"
        Me.lblRapZusatz2.Size = New System.Drawing.Size(100, 20)
        Me.lblRapZusatz2.TabIndex = 164
        Me.lblRapZusatz2.Text = "(abgeschlossen)"
        Me.lblRapZusatz2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtRapZusatz.Location = New System.Drawing.Point(450, 478)
        Me.txtRapZusatz.MaxLength = 4
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(44, 19)
        Me.txtRapZusatz.TabIndex = 27
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(320, 477)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(138, 20)
        Me.lblRapZusatz.TabIndex = 163
        Me.lblRapZusatz.Text = "Rapportjahre sperren bis"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbProjektGesperrt
        '
        Me.cbProjektGesperrt.Location = New System.Drawing.Point(147, 301)
        Me.cbProjektGesperrt.Name = "cbProjektGesperrt"
        Me.cbProjektGesperrt.Size = New System.Drawing.Size(208, 20)
        Me.cbProjektGesperrt.TabIndex = 19
        Me.cbProjektGesperrt.Text = "Projekt gesperrt"
        Me.cbProjektGesperrt.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbKeineMWST
        '
        Me.cbKeineMWST.Location = New System.Drawing.Point(147, 280)
        Me.cbKeineMWST.Name = "cbKeineMWST"
        Me.cbKeineMWST.Size = New System.Drawing.Size(225, 20)
        Me.cbKeineMWST.TabIndex = 18
        Me.cbKeineMWST.Text = "keine MWST berechnen (Ausland)"
        Me.cbKeineMWST.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnProNr
        '
        Me.btnProNr.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnProNr.Location = New System.Drawing.Point(260, 63)
        Me.btnProNr.Name = "btnProNr"
        Me.btnProNr.Size = New System.Drawing.Size(43, 23)
        Me.btnProNr.TabIndex = 2
        Me.btnProNr.Text = "N&eu"
        Me.ToolTip1.SetToolTip(Me.btnProNr, "neue Projektnummer vergeben")
        Me.btnProNr.UseAppStyling = False
        Me.btnProNr.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnClose1.Location = New System.Drawing.Point(309, 7)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 42
        Me.btnClose1.Text = "&Schliessen"
        Me.ToolTip1.SetToolTip(Me.btnClose1, "Fenster schliessen")
        Me.btnClose1.UseAppStyling = False
        Me.btnClose1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete1
        '
        Me.btnDelete1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnDelete1.Location = New System.Drawing.Point(228, 7)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 41
        Me.btnDelete1.Text = "&Löschen"
        Me.ToolTip1.SetToolTip(Me.btnDelete1, "Projekt löschen")
        Me.btnDelete1.UseAppStyling = False
        Me.btnDelete1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu1
        '
        Me.btnNeu1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnNeu1.Location = New System.Drawing.Point(147, 7)
        Me.btnNeu1.Name = "btnNeu1"
        Me.btnNeu1.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu1.TabIndex = 40
        Me.btnNeu1.Text = "&Neu"
        Me.ToolTip1.SetToolTip(Me.btnNeu1, "neues Projekt erfassen")
        Me.btnNeu1.UseAppStyling = False
        Me.btnNeu1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbAnsatz
        '
        Me.cmbAnsatz.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbAnsatz.LimitToList = True
        Me.cmbAnsatz.Location = New System.Drawing.Point(147, 185)
        Me.cmbAnsatz.MaxLength = 1
        Me.cmbAnsatz.Name = "cmbAnsatz"
        Me.cmbAnsatz.Size = New System.Drawing.Size(104, 19)
        Me.cmbAnsatz.TabIndex = 11
        Me.cmbAnsatz.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(147, 161)
        Me.cmbAbteilung.MaxLength = 30
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Size = New System.Drawing.Size(104, 19)
        Me.cmbAbteilung.TabIndex = 9
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbMitarbeiter
        '
        Me.cmbMitarbeiter.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbMitarbeiter.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbMitarbeiter.LimitToList = True
        Me.cmbMitarbeiter.Location = New System.Drawing.Point(147, 137)
        Me.cmbMitarbeiter.MaxLength = 30
        Me.cmbMitarbeiter.Name = "cmbMitarbeiter"
        Me.cmbMitarbeiter.Size = New System.Drawing.Size(104, 19)
        Me.cmbMitarbeiter.TabIndex = 7
        Me.cmbMitarbeiter.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbWaehrung
        '
        Me.cmbWaehrung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbWaehrung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbWaehrung.LimitToList = True
        Me.cmbWaehrung.Location = New System.Drawing.Point(147, 257)
        Me.cmbWaehrung.MaxLength = 30
        Me.cmbWaehrung.Name = "cmbWaehrung"
        Me.cmbWaehrung.Size = New System.Drawing.Size(104, 19)
        Me.cmbWaehrung.TabIndex = 17
        Me.cmbWaehrung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtLimite
        '
        Me.txtLimite.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtLimite.Location = New System.Drawing.Point(147, 233)
        Me.txtLimite.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.txtLimite.Name = "txtLimite"
        Me.txtLimite.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtLimite.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLimite.Size = New System.Drawing.Size(86, 19)
        Me.txtLimite.TabIndex = 15
        Me.txtLimite.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'txtBudget
        '
        Me.txtBudget.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBudget.Location = New System.Drawing.Point(147, 209)
        Me.txtBudget.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.txtBudget.Name = "txtBudget"
        Me.txtBudget.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtBudget.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtBudget.Size = New System.Drawing.Size(86, 19)
        Me.txtBudget.TabIndex = 13
        Me.txtBudget.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'txtLimiteStd
        '
        Me.txtLimiteStd.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtLimiteStd.Location = New System.Drawing.Point(450, 233)
        Me.txtLimiteStd.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.txtLimiteStd.Name = "txtLimiteStd"
        Me.txtLimiteStd.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtLimiteStd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtLimiteStd.Size = New System.Drawing.Size(86, 19)
        Me.txtLimiteStd.TabIndex = 16
        Me.txtLimiteStd.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'txtBudgetStd
        '
        Me.txtBudgetStd.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBudgetStd.Location = New System.Drawing.Point(450, 209)
        Me.txtBudgetStd.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.txtBudgetStd.Name = "txtBudgetStd"
        Me.txtBudgetStd.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtBudgetStd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtBudgetStd.Size = New System.Drawing.Size(86, 19)
        Me.txtBudgetStd.TabIndex = 14
        Me.txtBudgetStd.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'txtAnsatzBetrag
        '
        Me.txtAnsatzBetrag.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtAnsatzBetrag.Location = New System.Drawing.Point(450, 185)
        Me.txtAnsatzBetrag.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.txtAnsatzBetrag.Name = "txtAnsatzBetrag"
        Me.txtAnsatzBetrag.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.txtAnsatzBetrag.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtAnsatzBetrag.Size = New System.Drawing.Size(86, 19)
        Me.txtAnsatzBetrag.TabIndex = 12
        Me.txtAnsatzBetrag.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'txtBemerkung4
        '
        Me.txtBemerkung4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung4.Location = New System.Drawing.Point(147, 404)
        Me.txtBemerkung4.MaxLength = 100
        Me.txtBemerkung4.Name = "txtBemerkung4"
        Me.txtBemerkung4.Size = New System.Drawing.Size(469, 19)
        Me.txtBemerkung4.TabIndex = 23
        Me.txtBemerkung4.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDI
        '
        'txtBemerkung3
        '
        Me.txtBemerkung3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung3.Location = New System.Drawing.Point(147, 380)
        Me.txtBemerkung3.MaxLength = 100
        Me.txtBemerkung3.Name = "txtBemerkung3"
        Me.txtBemerkung3.Size = New System.Drawing.Size(469, 19)
        Me.txtBemerkung3.TabIndex = 22
        Me.txtBemerkung3.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDI
        '
        'txtBemerkung2
        '
        Me.txtBemerkung2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung2.Location = New System.Drawing.Point(147, 356)
        Me.txtBemerkung2.MaxLength = 100
        Me.txtBemerkung2.Name = "txtBemerkung2"
        Me.txtBemerkung2.Size = New System.Drawing.Size(469, 19)
        Me.txtBemerkung2.TabIndex = 21
        Me.txtBemerkung2.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDI
        '
        'txtBemerkung1
        '
        Me.txtBemerkung1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBemerkung1.Location = New System.Drawing.Point(147, 332)
        Me.txtBemerkung1.MaxLength = 100
        Me.txtBemerkung1.Name = "txtBemerkung1"
        Me.txtBemerkung1.Size = New System.Drawing.Size(469, 19)
        Me.txtBemerkung1.TabIndex = 20
        Me.txtBemerkung1.TextRenderingMode = Infragistics.Win.TextRenderingMode.GDI
        '
        'txtFibu
        '
        Me.txtFibu.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtFibu.Location = New System.Drawing.Point(147, 113)
        Me.txtFibu.MaxLength = 10
        Me.txtFibu.Name = "txtFibu"
        Me.txtFibu.Size = New System.Drawing.Size(64, 19)
        Me.txtFibu.TabIndex = 5
        '
        'txtPersKonto
        '
        Me.txtPersKonto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPersKonto.Location = New System.Drawing.Point(147, 89)
        Me.txtPersKonto.MaxLength = 10
        Me.txtPersKonto.Name = "txtPersKonto"
        Me.txtPersKonto.Size = New System.Drawing.Size(64, 19)
        Me.txtPersKonto.TabIndex = 3
        '
        'txtProNr
        '
        Me.txtProNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtProNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProNr.Location = New System.Drawing.Point(147, 65)
        Me.txtProNr.MaxLength = 14
        Me.txtProNr.Name = "txtProNr"
        Me.txtProNr.Size = New System.Drawing.Size(104, 19)
        Me.txtProNr.TabIndex = 1
        '
        'txtProCode
        '
        Me.txtProCode.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtProCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtProCode.Location = New System.Drawing.Point(147, 41)
        Me.txtProCode.MaxLength = 50
        Me.txtProCode.Name = "txtProCode"
        Me.txtProCode.Size = New System.Drawing.Size(370, 19)
        Me.txtProCode.TabIndex = 0
        '
        'KnopfSesamFibu
        '
        Me.KnopfSesamFibu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.KnopfSesamFibu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KnopfSesamFibu.ForeColor = System.Drawing.SystemColors.Control
        Me.KnopfSesamFibu.Image = CType(resources.GetObject("KnopfSesamFibu.Image"), System.Drawing.Image)
        Me.KnopfSesamFibu.Location = New System.Drawing.Point(219, 110)
        Me.KnopfSesamFibu.Name = "KnopfSesamFibu"
        Me.KnopfSesamFibu.Size = New System.Drawing.Size(25, 25)
        Me.KnopfSesamFibu.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.KnopfSesamFibu, "Debitoren Sammelkonto wählen bzw. vorschlagen")
        '
        'KnopfSesamPK
        '
        Me.KnopfSesamPK.Cursor = System.Windows.Forms.Cursors.Hand
        Me.KnopfSesamPK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KnopfSesamPK.ForeColor = System.Drawing.SystemColors.Control
        Me.KnopfSesamPK.Image = CType(resources.GetObject("KnopfSesamPK.Image"), System.Drawing.Image)
        Me.KnopfSesamPK.Location = New System.Drawing.Point(219, 86)
        Me.KnopfSesamPK.Name = "KnopfSesamPK"
        Me.KnopfSesamPK.Size = New System.Drawing.Size(25, 25)
        Me.KnopfSesamPK.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.KnopfSesamPK, "Debitoren-Nr. wählen bzw. vorschlagen")
        '
        'btnDrucken
        '
        Me.btnDrucken.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDrucken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDrucken.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDrucken.Image = CType(resources.GetObject("btnDrucken.Image"), System.Drawing.Image)
        Me.btnDrucken.Location = New System.Drawing.Point(389, 7)
        Me.btnDrucken.Name = "btnDrucken"
        Me.btnDrucken.Size = New System.Drawing.Size(25, 25)
        Me.btnDrucken.TabIndex = 43
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lbProjektLeistungen)
        Me.Panel3.Location = New System.Drawing.Point(741, 280)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(288, 110)
        Me.Panel3.TabIndex = 158
        '
        'lbProjektLeistungen
        '
        Me.lbProjektLeistungen.BackColor = System.Drawing.SystemColors.Control
        Me.lbProjektLeistungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbProjektLeistungen.Location = New System.Drawing.Point(8, 3)
        Me.lbProjektLeistungen.Name = "lbProjektLeistungen"
        Me.lbProjektLeistungen.Size = New System.Drawing.Size(272, 104)
        Me.lbProjektLeistungen.TabIndex = 152
        Me.lbProjektLeistungen.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lbProjektGruppen)
        Me.Panel2.Location = New System.Drawing.Point(741, 136)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(288, 110)
        Me.Panel2.TabIndex = 157
        '
        'lbProjektGruppen
        '
        Me.lbProjektGruppen.BackColor = System.Drawing.SystemColors.Control
        Me.lbProjektGruppen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lbProjektGruppen.Location = New System.Drawing.Point(8, 8)
        Me.lbProjektGruppen.Name = "lbProjektGruppen"
        Me.lbProjektGruppen.Size = New System.Drawing.Size(264, 91)
        Me.lbProjektGruppen.TabIndex = 153
        Me.lbProjektGruppen.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 428)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(125, 20)
        Me.Label7.TabIndex = 155
        Me.Label7.Text = "Bem. Fakturierung 1"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 355)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 20)
        Me.Label2.TabIndex = 154
        Me.Label2.Text = "Bemerkungen 2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 379)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 20)
        Me.Label1.TabIndex = 153
        Me.Label1.Text = "Bem. Rapportierung 1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblAdresse)
        Me.Panel1.Location = New System.Drawing.Point(741, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(288, 92)
        Me.Panel1.TabIndex = 148
        '
        'lblAdresse
        '
        Me.lblAdresse.Location = New System.Drawing.Point(8, 8)
        Me.lblAdresse.Name = "lblAdresse"
        Me.lblAdresse.Size = New System.Drawing.Size(272, 82)
        Me.lblAdresse.TabIndex = 61
        Me.lblAdresse.Text = "Adresse"
        '
        'btnLeistungen
        '
        Me.btnLeistungen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLeistungen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLeistungen.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLeistungen.Image = CType(resources.GetObject("btnLeistungen.Image"), System.Drawing.Image)
        Me.btnLeistungen.Location = New System.Drawing.Point(1035, 277)
        Me.btnLeistungen.Name = "btnLeistungen"
        Me.btnLeistungen.Size = New System.Drawing.Size(25, 25)
        Me.btnLeistungen.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.btnLeistungen, "spezifische Leistungen wählen")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(622, 256)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 20)
        Me.Label3.TabIndex = 145
        Me.Label3.Text = "Leistungsgruppe"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 256)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 20)
        Me.Label17.TabIndex = 144
        Me.Label17.Text = "Währung"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(320, 232)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 20)
        Me.Label15.TabIndex = 142
        Me.Label15.Text = "Limite in Std."
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 232)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 20)
        Me.Label16.TabIndex = 141
        Me.Label16.Text = "Limite in CHF"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(320, 208)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 20)
        Me.Label14.TabIndex = 140
        Me.Label14.Text = "Budget in Std."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(320, 184)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 20)
        Me.Label12.TabIndex = 139
        Me.Label12.Text = "oder Betrag"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 20)
        Me.Label11.TabIndex = 138
        Me.Label11.Text = "Ansatz-Nr."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 20)
        Me.Label10.TabIndex = 136
        Me.Label10.Text = "Zuständig"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProGru
        '
        Me.lblProGru.Location = New System.Drawing.Point(622, 136)
        Me.lblProGru.Name = "lblProGru"
        Me.lblProGru.Size = New System.Drawing.Size(120, 20)
        Me.lblProGru.TabIndex = 133
        Me.lblProGru.Text = "Projektgruppen"
        Me.lblProGru.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnProGru
        '
        Me.btnProGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProGru.Image = CType(resources.GetObject("btnProGru.Image"), System.Drawing.Image)
        Me.btnProGru.Location = New System.Drawing.Point(1033, 136)
        Me.btnProGru.Name = "btnProGru"
        Me.btnProGru.Size = New System.Drawing.Size(25, 25)
        Me.btnProGru.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.btnProGru, "Gruppe(n) wählen")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        Me.Label9.TabIndex = 66
        Me.Label9.Text = "Fibu-Konto"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 20)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "Personen-Konto"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjektNr2
        '
        Me.lblProjektNr2.Location = New System.Drawing.Point(8, 64)
        Me.lblProjektNr2.Name = "lblProjektNr2"
        Me.lblProjektNr2.Size = New System.Drawing.Size(125, 20)
        Me.lblProjektNr2.TabIndex = 62
        Me.lblProjektNr2.Text = "Platz/Projekt-Nr.:"
        Me.lblProjektNr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLast1
        '
        Me.btnLast1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLast1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_ende
        Me.btnLast1.Location = New System.Drawing.Point(82, 4)
        Me.btnLast1.Name = "btnLast1"
        Me.btnLast1.Size = New System.Drawing.Size(25, 25)
        Me.btnLast1.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.btnLast1, "letzter Datensatz")
        '
        'btnFirst1
        '
        Me.btnFirst1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFirst1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_anfang
        Me.btnFirst1.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst1.Name = "btnFirst1"
        Me.btnFirst1.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst1.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.btnFirst1, "erster Datensatz")
        '
        'btnPrev1
        '
        Me.btnPrev1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrev1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_zurueck
        Me.btnPrev1.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev1.Name = "btnPrev1"
        Me.btnPrev1.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev1.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.btnPrev1, "vorheriger Datensatz")
        '
        'btnNext1
        '
        Me.btnNext1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_vor
        Me.btnNext1.Location = New System.Drawing.Point(56, 4)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(25, 25)
        Me.btnNext1.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.btnNext1, "nächster Datensatz")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(622, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 20)
        Me.Label13.TabIndex = 60
        Me.Label13.Text = "Adresse"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 208)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 20)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Budget in CHF"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Abteilung"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 331)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Bemerkungen 1"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAdresse
        '
        Me.btnAdresse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdresse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdresse.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdresse.Image = CType(resources.GetObject("btnAdresse.Image"), System.Drawing.Image)
        Me.btnAdresse.Location = New System.Drawing.Point(1033, 40)
        Me.btnAdresse.Name = "btnAdresse"
        Me.btnAdresse.Size = New System.Drawing.Size(25, 25)
        Me.btnAdresse.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.btnAdresse, "Adresse wählen")
        '
        'lblProjekt2
        '
        Me.lblProjekt2.Location = New System.Drawing.Point(8, 40)
        Me.lblProjekt2.Name = "lblProjekt2"
        Me.lblProjekt2.Size = New System.Drawing.Size(88, 20)
        Me.lblProjekt2.TabIndex = 35
        Me.lblProjekt2.Text = "Projekt"
        Me.lblProjekt2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtSucheCode)
        Me.TabPage3.Controls.Add(Me.btnClose2)
        Me.TabPage3.Controls.Add(Me.btnDelete2)
        Me.TabPage3.Controls.Add(Me.btnNeu2)
        Me.TabPage3.Controls.Add(Me.btnChange2)
        Me.TabPage3.Controls.Add(Me.btnAlle2)
        Me.TabPage3.Controls.Add(Me.lblCode2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1076, 548)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Projektgruppen"
        '
        'txtSucheCode
        '
        Me.txtSucheCode.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheCode.Location = New System.Drawing.Point(47, 9)
        Me.txtSucheCode.MaxLength = 3
        Me.txtSucheCode.Name = "txtSucheCode"
        Me.txtSucheCode.Size = New System.Drawing.Size(59, 19)
        Me.txtSucheCode.TabIndex = 0
        '
        'btnClose2
        '
        Me.btnClose2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnClose2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose2.Location = New System.Drawing.Point(385, 7)
        Me.btnClose2.Name = "btnClose2"
        Me.btnClose2.Size = New System.Drawing.Size(75, 23)
        Me.btnClose2.TabIndex = 5
        Me.btnClose2.Text = "&Schliessen"
        Me.ToolTip1.SetToolTip(Me.btnClose2, "Fenster schliessen")
        Me.btnClose2.UseAppStyling = False
        Me.btnClose2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete2
        '
        Me.btnDelete2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnDelete2.Location = New System.Drawing.Point(304, 7)
        Me.btnDelete2.Name = "btnDelete2"
        Me.btnDelete2.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete2.TabIndex = 4
        Me.btnDelete2.Text = "&Löschen"
        Me.ToolTip1.SetToolTip(Me.btnDelete2, "Projektgruppe löschen")
        Me.btnDelete2.UseAppStyling = False
        Me.btnDelete2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu2
        '
        Me.btnNeu2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnNeu2.Location = New System.Drawing.Point(142, 7)
        Me.btnNeu2.Name = "btnNeu2"
        Me.btnNeu2.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu2.TabIndex = 2
        Me.btnNeu2.Text = "&Neu"
        Me.ToolTip1.SetToolTip(Me.btnNeu2, "neue Projektgruppe erfassen")
        Me.btnNeu2.UseAppStyling = False
        Me.btnNeu2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnChange2
        '
        Me.btnChange2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnChange2.Location = New System.Drawing.Point(223, 7)
        Me.btnChange2.Name = "btnChange2"
        Me.btnChange2.Size = New System.Drawing.Size(75, 23)
        Me.btnChange2.TabIndex = 3
        Me.btnChange2.Text = "&Ändern"
        Me.ToolTip1.SetToolTip(Me.btnChange2, "Projektgruppe anpassen")
        Me.btnChange2.UseAppStyling = False
        Me.btnChange2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnAlle2
        '
        Me.btnAlle2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle2.Image = CType(resources.GetObject("btnAlle2.Image"), System.Drawing.Image)
        Me.btnAlle2.Location = New System.Drawing.Point(110, 6)
        Me.btnAlle2.Name = "btnAlle2"
        Me.btnAlle2.Size = New System.Drawing.Size(24, 24)
        Me.btnAlle2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAlle2, "Auswahl löschen")
        '
        'lblCode2
        '
        Me.lblCode2.Location = New System.Drawing.Point(8, 8)
        Me.lblCode2.Name = "lblCode2"
        Me.lblCode2.Size = New System.Drawing.Size(38, 20)
        Me.lblCode2.TabIndex = 153
        Me.lblCode2.Text = "Code"
        Me.lblCode2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 579)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1084, 22)
        Me.StatusStrip1.TabIndex = 283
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
        'frmProjekte
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(1084, 601)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1100, 640)
        Me.Name = "frmProjekte"
        Me.Text = "Projekte bearbeiten"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.cbMitGesp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProjektNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProjektCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.umeDatEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.umeDatMut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        CType(Me.umeDatEroeffnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRabattLeistungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRabattRechnungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLeistungenGruppen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbProjektGesperrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbKeineMWST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAnsatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLimite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBudget, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLimiteStd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBudgetStd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatzBetrag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFibu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPersKonto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.txtSucheCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
