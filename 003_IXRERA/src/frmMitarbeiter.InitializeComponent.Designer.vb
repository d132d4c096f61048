Partial Class frmMitarbeiter
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMitarbeiter))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtSucheKurzz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbMitGesp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnNeuSIVJ = New Infragistics.Win.Misc.UltraButton()
        Me.lblDatumVisum1 = New System.Windows.Forms.Label()
        Me.umeDatumVisum1 = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.umeAusDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.umeEinDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnChangeSI = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteSI = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeuSI = New Infragistics.Win.Misc.UltraButton()
        Me.cbMitarbeiterGesperrt = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uneStundenAnsatz8 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneStundenAnsatz7 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneStundenAnsatz6 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneStundenAnsatz5 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneStundenAnsatz4 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneStundenAnsatz3 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneStundenAnsatz2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneStundenAnsatz1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtBemerkung4 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung3 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBemerkung1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFunktion = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtKurzzeichen = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDrucken = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblAdresse = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLast1 = New System.Windows.Forms.Button()
        Me.btnFirst1 = New System.Windows.Forms.Button()
        Me.lblSollZeiten = New System.Windows.Forms.Label()
        Me.btnPrev1 = New System.Windows.Forms.Button()
        Me.btnNext1 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAdresse = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.cbMitGespSollzeit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnCopy2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnChange2 = New Infragistics.Win.Misc.UltraButton()
        Me.txtCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnAlle2 = New System.Windows.Forms.Button()
        Me.lblCode2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtSucheKurzz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMitGesp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.umeDatumVisum1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.umeAusDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.umeEinDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMitarbeiterGesperrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStundenAnsatz8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStundenAnsatz7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStundenAnsatz6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStundenAnsatz5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStundenAnsatz4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStundenAnsatz3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStundenAnsatz2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneStundenAnsatz1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFunktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKurzzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.cbMitGespSollzeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(0, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(3, 3)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(934, 533)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtSucheKurzz)
        Me.TabPage1.Controls.Add(Me.cbMitGesp)
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnDel)
        Me.TabPage1.Controls.Add(Me.btnNeu)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.btnAlle)
        Me.TabPage1.Controls.Add(Me.lblKurzz)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(926, 507)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = " Übersicht "
        '
        'txtSucheKurzz
        '
        Me.txtSucheKurzz.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtSucheKurzz.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSucheKurzz.Location = New System.Drawing.Point(86, 9)
        Me.txtSucheKurzz.MaxLength = 6
        Me.txtSucheKurzz.Name = "txtSucheKurzz"
        Me.txtSucheKurzz.Size = New System.Drawing.Size(68, 19)
        Me.txtSucheKurzz.TabIndex = 0
        '
        'cbMitGesp
        '
        Me.cbMitGesp.Location = New System.Drawing.Point(514, 9)
        Me.cbMitGesp.Name = "cbMitGesp"
        Me.cbMitGesp.Size = New System.Drawing.Size(206, 20)
        Me.cbMitGesp.TabIndex = 6
        Me.cbMitGesp.Text = "gesperrte Mitarbeiter anzeigen"
        Me.ToolTip1.SetToolTip(Me.cbMitGesp, "gesperrte Mitarbeiter ein-/ausschalten")
        Me.cbMitGesp.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(433, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Schliessen"
        Me.ToolTip1.SetToolTip(Me.btnClose, "Fenster schliessen")
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDel.Location = New System.Drawing.Point(352, 7)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 4
        Me.btnDel.Text = "&Löschen"
        Me.ToolTip1.SetToolTip(Me.btnDel, "Mitarbeiter löschen")
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu.Location = New System.Drawing.Point(190, 7)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 2
        Me.btnNeu.Text = "&Neu"
        Me.ToolTip1.SetToolTip(Me.btnNeu, "neuen Mitarbeiter erfassen")
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.Location = New System.Drawing.Point(271, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&Wählen"
        Me.ToolTip1.SetToolTip(Me.btnOK, "Detail Mitarbeiter wählen")
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(160, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAlle, "Suche löschen")
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 8)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(72, 20)
        Me.lblKurzz.TabIndex = 10
        Me.lblKurzz.Text = "Kurzzeichen"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.btnNeuSIVJ)
        Me.TabPage2.Controls.Add(Me.lblDatumVisum1)
        Me.TabPage2.Controls.Add(Me.umeDatumVisum1)
        Me.TabPage2.Controls.Add(Me.umeAusDat)
        Me.TabPage2.Controls.Add(Me.umeEinDat)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.btnChangeSI)
        Me.TabPage2.Controls.Add(Me.btnDeleteSI)
        Me.TabPage2.Controls.Add(Me.btnNeuSI)
        Me.TabPage2.Controls.Add(Me.cbMitarbeiterGesperrt)
        Me.TabPage2.Controls.Add(Me.uneStundenAnsatz8)
        Me.TabPage2.Controls.Add(Me.uneStundenAnsatz7)
        Me.TabPage2.Controls.Add(Me.uneStundenAnsatz6)
        Me.TabPage2.Controls.Add(Me.uneStundenAnsatz5)
        Me.TabPage2.Controls.Add(Me.uneStundenAnsatz4)
        Me.TabPage2.Controls.Add(Me.uneStundenAnsatz3)
        Me.TabPage2.Controls.Add(Me.uneStundenAnsatz2)
        Me.TabPage2.Controls.Add(Me.uneStundenAnsatz1)
        Me.TabPage2.Controls.Add(Me.txtBemerkung4)
        Me.TabPage2.Controls.Add(Me.txtBemerkung3)
        Me.TabPage2.Controls.Add(Me.txtBemerkung2)
        Me.TabPage2.Controls.Add(Me.txtBemerkung1)
        Me.TabPage2.Controls.Add(Me.txtFunktion)
        Me.TabPage2.Controls.Add(Me.cmbAbteilung)
        Me.TabPage2.Controls.Add(Me.txtKurzzeichen)
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        Me.TabPage2.Controls.Add(Me.btnDrucken)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.btnLast1)
        Me.TabPage2.Controls.Add(Me.btnFirst1)
        Me.TabPage2.Controls.Add(Me.lblSollZeiten)
        Me.TabPage2.Controls.Add(Me.btnPrev1)
        Me.TabPage2.Controls.Add(Me.btnNext1)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.btnAdresse)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(926, 507)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = " Detail "
        '
        'btnNeuSIVJ
        '
        Me.btnNeuSIVJ.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeuSIVJ.Location = New System.Drawing.Point(211, 373)
        Me.btnNeuSIVJ.Name = "btnNeuSIVJ"
        Me.btnNeuSIVJ.Size = New System.Drawing.Size(75, 23)
        Me.btnNeuSIVJ.TabIndex = 21
        Me.btnNeuSIVJ.Text = "Neues GJ"
        Me.ToolTip1.SetToolTip(Me.btnNeuSIVJ, "Vorgaben neues Geschäftsjahr mit Saldoübernahme")
        Me.btnNeuSIVJ.UseAppStyling = False
        Me.btnNeuSIVJ.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lblDatumVisum1
        '
        Me.lblDatumVisum1.Location = New System.Drawing.Point(8, 321)
        Me.lblDatumVisum1.Name = "lblDatumVisum1"
        Me.lblDatumVisum1.Size = New System.Drawing.Size(112, 20)
        Me.lblDatumVisum1.TabIndex = 106
        Me.lblDatumVisum1.Text = "Rapportabgabe bis"
        Me.lblDatumVisum1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'umeDatumVisum1
        '
        Me.umeDatumVisum1.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.umeDatumVisum1.Location = New System.Drawing.Point(130, 322)
        Me.umeDatumVisum1.Name = "umeDatumVisum1"
        Me.umeDatumVisum1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.umeDatumVisum1.Size = New System.Drawing.Size(92, 19)
        Me.umeDatumVisum1.TabIndex = 18
        Me.umeDatumVisum1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'umeAusDat
        '
        Me.umeAusDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.umeAusDat.Location = New System.Drawing.Point(130, 111)
        Me.umeAusDat.Name = "umeAusDat"
        Me.umeAusDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.umeAusDat.Size = New System.Drawing.Size(92, 19)
        Me.umeAusDat.TabIndex = 4
        Me.umeAusDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'umeEinDat
        '
        Me.umeEinDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.umeEinDat.Location = New System.Drawing.Point(130, 86)
        Me.umeEinDat.Name = "umeEinDat"
        Me.umeEinDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.umeEinDat.Size = New System.Drawing.Size(92, 19)
        Me.umeEinDat.TabIndex = 3
        Me.umeEinDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 110)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 20)
        Me.Label8.TabIndex = 104
        Me.Label8.Text = "Austrittsdatum"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 20)
        Me.Label7.TabIndex = 103
        Me.Label7.Text = "Eintrittsdatum"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnChangeSI
        '
        Me.btnChangeSI.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnChangeSI.Location = New System.Drawing.Point(292, 373)
        Me.btnChangeSI.Name = "btnChangeSI"
        Me.btnChangeSI.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeSI.TabIndex = 22
        Me.btnChangeSI.Text = "Ändern"
        Me.ToolTip1.SetToolTip(Me.btnChangeSI, "Fenster schliessen")
        Me.btnChangeSI.UseAppStyling = False
        Me.btnChangeSI.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDeleteSI
        '
        Me.btnDeleteSI.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDeleteSI.Location = New System.Drawing.Point(373, 373)
        Me.btnDeleteSI.Name = "btnDeleteSI"
        Me.btnDeleteSI.Size = New System.Drawing.Size(75, 23)
        Me.btnDeleteSI.TabIndex = 23
        Me.btnDeleteSI.Text = "Löschen"
        Me.ToolTip1.SetToolTip(Me.btnDeleteSI, "Projekt löschen")
        Me.btnDeleteSI.UseAppStyling = False
        Me.btnDeleteSI.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeuSI
        '
        Me.btnNeuSI.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeuSI.Location = New System.Drawing.Point(130, 373)
        Me.btnNeuSI.Name = "btnNeuSI"
        Me.btnNeuSI.Size = New System.Drawing.Size(75, 23)
        Me.btnNeuSI.TabIndex = 20
        Me.btnNeuSI.Text = "Neu"
        Me.ToolTip1.SetToolTip(Me.btnNeuSI, "neue Vorgaben erfassen")
        Me.btnNeuSI.UseAppStyling = False
        Me.btnNeuSI.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cbMitarbeiterGesperrt
        '
        Me.cbMitarbeiterGesperrt.Location = New System.Drawing.Point(130, 347)
        Me.cbMitarbeiterGesperrt.Name = "cbMitarbeiterGesperrt"
        Me.cbMitarbeiterGesperrt.Size = New System.Drawing.Size(120, 20)
        Me.cbMitarbeiterGesperrt.TabIndex = 19
        Me.cbMitarbeiterGesperrt.Text = "Mitarbeiter sperren"
        Me.cbMitarbeiterGesperrt.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneStundenAnsatz8
        '
        Me.uneStundenAnsatz8.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneStundenAnsatz8.Location = New System.Drawing.Point(346, 297)
        Me.uneStundenAnsatz8.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneStundenAnsatz8.Name = "uneStundenAnsatz8"
        Me.uneStundenAnsatz8.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneStundenAnsatz8.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStundenAnsatz8.Size = New System.Drawing.Size(64, 19)
        Me.uneStundenAnsatz8.TabIndex = 17
        Me.uneStundenAnsatz8.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'uneStundenAnsatz7
        '
        Me.uneStundenAnsatz7.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneStundenAnsatz7.Location = New System.Drawing.Point(274, 297)
        Me.uneStundenAnsatz7.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneStundenAnsatz7.Name = "uneStundenAnsatz7"
        Me.uneStundenAnsatz7.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneStundenAnsatz7.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStundenAnsatz7.Size = New System.Drawing.Size(64, 19)
        Me.uneStundenAnsatz7.TabIndex = 16
        Me.uneStundenAnsatz7.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'uneStundenAnsatz6
        '
        Me.uneStundenAnsatz6.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneStundenAnsatz6.Location = New System.Drawing.Point(202, 297)
        Me.uneStundenAnsatz6.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneStundenAnsatz6.Name = "uneStundenAnsatz6"
        Me.uneStundenAnsatz6.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneStundenAnsatz6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStundenAnsatz6.Size = New System.Drawing.Size(64, 19)
        Me.uneStundenAnsatz6.TabIndex = 15
        Me.uneStundenAnsatz6.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'uneStundenAnsatz5
        '
        Me.uneStundenAnsatz5.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneStundenAnsatz5.Location = New System.Drawing.Point(130, 297)
        Me.uneStundenAnsatz5.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneStundenAnsatz5.Name = "uneStundenAnsatz5"
        Me.uneStundenAnsatz5.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneStundenAnsatz5.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStundenAnsatz5.Size = New System.Drawing.Size(64, 19)
        Me.uneStundenAnsatz5.TabIndex = 14
        Me.uneStundenAnsatz5.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'uneStundenAnsatz4
        '
        Me.uneStundenAnsatz4.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneStundenAnsatz4.Location = New System.Drawing.Point(346, 273)
        Me.uneStundenAnsatz4.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneStundenAnsatz4.Name = "uneStundenAnsatz4"
        Me.uneStundenAnsatz4.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneStundenAnsatz4.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStundenAnsatz4.Size = New System.Drawing.Size(64, 19)
        Me.uneStundenAnsatz4.TabIndex = 13
        Me.uneStundenAnsatz4.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'uneStundenAnsatz3
        '
        Me.uneStundenAnsatz3.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneStundenAnsatz3.Location = New System.Drawing.Point(274, 273)
        Me.uneStundenAnsatz3.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneStundenAnsatz3.Name = "uneStundenAnsatz3"
        Me.uneStundenAnsatz3.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneStundenAnsatz3.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStundenAnsatz3.Size = New System.Drawing.Size(64, 19)
        Me.uneStundenAnsatz3.TabIndex = 12
        Me.uneStundenAnsatz3.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'uneStundenAnsatz2
        '
        Me.uneStundenAnsatz2.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneStundenAnsatz2.Location = New System.Drawing.Point(202, 273)
        Me.uneStundenAnsatz2.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneStundenAnsatz2.Name = "uneStundenAnsatz2"
        Me.uneStundenAnsatz2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneStundenAnsatz2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStundenAnsatz2.Size = New System.Drawing.Size(64, 19)
        Me.uneStundenAnsatz2.TabIndex = 11
        Me.uneStundenAnsatz2.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'uneStundenAnsatz1
        '
        Me.uneStundenAnsatz1.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneStundenAnsatz1.Location = New System.Drawing.Point(130, 273)
        Me.uneStundenAnsatz1.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneStundenAnsatz1.Name = "uneStundenAnsatz1"
        Me.uneStundenAnsatz1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneStundenAnsatz1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneStundenAnsatz1.Size = New System.Drawing.Size(64, 19)
        Me.uneStundenAnsatz1.TabIndex = 10
        Me.uneStundenAnsatz1.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'txtBemerkung4
        '
        Me.txtBemerkung4.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtBemerkung4.Location = New System.Drawing.Point(130, 240)
        Me.txtBemerkung4.MaxLength = 100
        Me.txtBemerkung4.Name = "txtBemerkung4"
        Me.txtBemerkung4.Size = New System.Drawing.Size(472, 19)
        Me.txtBemerkung4.TabIndex = 9
        Me.txtBemerkung4.TextRenderingMode = CType(1, Infragistics.Win.TextRenderingMode)
        '
        'txtBemerkung3
        '
        Me.txtBemerkung3.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtBemerkung3.Location = New System.Drawing.Point(130, 215)
        Me.txtBemerkung3.MaxLength = 100
        Me.txtBemerkung3.Name = "txtBemerkung3"
        Me.txtBemerkung3.Size = New System.Drawing.Size(472, 19)
        Me.txtBemerkung3.TabIndex = 8
        Me.txtBemerkung3.TextRenderingMode = CType(1, Infragistics.Win.TextRenderingMode)
        '
        'txtBemerkung2
        '
        Me.txtBemerkung2.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtBemerkung2.Location = New System.Drawing.Point(130, 190)
        Me.txtBemerkung2.MaxLength = 100
        Me.txtBemerkung2.Name = "txtBemerkung2"
        Me.txtBemerkung2.Size = New System.Drawing.Size(472, 19)
        Me.txtBemerkung2.TabIndex = 7
        Me.txtBemerkung2.TextRenderingMode = CType(1, Infragistics.Win.TextRenderingMode)
        '
        'txtBemerkung1
        '
        Me.txtBemerkung1.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtBemerkung1.Location = New System.Drawing.Point(130, 165)
        Me.txtBemerkung1.MaxLength = 100
        Me.txtBemerkung1.Name = "txtBemerkung1"
        Me.txtBemerkung1.Size = New System.Drawing.Size(472, 19)
        Me.txtBemerkung1.TabIndex = 6
        Me.txtBemerkung1.TextRenderingMode = CType(1, Infragistics.Win.TextRenderingMode)
        '
        'txtFunktion
        '
        Me.txtFunktion.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtFunktion.Location = New System.Drawing.Point(130, 140)
        Me.txtFunktion.MaxLength = 100
        Me.txtFunktion.Name = "txtFunktion"
        Me.txtFunktion.Size = New System.Drawing.Size(472, 19)
        Me.txtFunktion.TabIndex = 5
        Me.txtFunktion.TextRenderingMode = CType(1, Infragistics.Win.TextRenderingMode)
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(130, 61)
        Me.cmbAbteilung.MaxLength = 30
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Size = New System.Drawing.Size(104, 19)
        Me.cmbAbteilung.TabIndex = 2
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtKurzzeichen
        '
        Me.txtKurzzeichen.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtKurzzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKurzzeichen.Location = New System.Drawing.Point(130, 36)
        Me.txtKurzzeichen.MaxLength = 6
        Me.txtKurzzeichen.Name = "txtKurzzeichen"
        Me.txtKurzzeichen.Size = New System.Drawing.Size(68, 19)
        Me.txtKurzzeichen.TabIndex = 0
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose1.Location = New System.Drawing.Point(292, 7)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 27
        Me.btnClose1.Text = "&Schliessen"
        Me.ToolTip1.SetToolTip(Me.btnClose1, "Fenster schliessen")
        Me.btnClose1.UseAppStyling = False
        Me.btnClose1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete1
        '
        Me.btnDelete1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDelete1.Location = New System.Drawing.Point(211, 7)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 26
        Me.btnDelete1.Text = "&Löschen"
        Me.ToolTip1.SetToolTip(Me.btnDelete1, "Projekt löschen")
        Me.btnDelete1.UseAppStyling = False
        Me.btnDelete1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu1
        '
        Me.btnNeu1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu1.Location = New System.Drawing.Point(130, 7)
        Me.btnNeu1.Name = "btnNeu1"
        Me.btnNeu1.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu1.TabIndex = 25
        Me.btnNeu1.Text = "&Neu"
        Me.ToolTip1.SetToolTip(Me.btnNeu1, "neues Projekt erfassen")
        Me.btnNeu1.UseAppStyling = False
        Me.btnNeu1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDrucken
        '
        Me.btnDrucken.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDrucken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDrucken.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDrucken.Image = CType(resources.GetObject("btnDrucken.Image"), System.Drawing.Image)
        Me.btnDrucken.Location = New System.Drawing.Point(373, 6)
        Me.btnDrucken.Name = "btnDrucken"
        Me.btnDrucken.Size = New System.Drawing.Size(25, 25)
        Me.btnDrucken.TabIndex = 28
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblAdresse)
        Me.Panel1.Location = New System.Drawing.Point(306, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 96)
        Me.Panel1.TabIndex = 42
        '
        'lblAdresse
        '
        Me.lblAdresse.Location = New System.Drawing.Point(8, 8)
        Me.lblAdresse.Name = "lblAdresse"
        Me.lblAdresse.Size = New System.Drawing.Size(280, 80)
        Me.lblAdresse.TabIndex = 42
        Me.lblAdresse.Text = "Vorname Name"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 296)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 20)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Stundenansätze 5-8"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLast1
        '
        Me.btnLast1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLast1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_ende
        Me.btnLast1.Location = New System.Drawing.Point(89, 6)
        Me.btnLast1.Name = "btnLast1"
        Me.btnLast1.Size = New System.Drawing.Size(25, 25)
        Me.btnLast1.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.btnLast1, "letzter Datensatz")
        '
        'btnFirst1
        '
        Me.btnFirst1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFirst1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_anfang
        Me.btnFirst1.Location = New System.Drawing.Point(11, 6)
        Me.btnFirst1.Name = "btnFirst1"
        Me.btnFirst1.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst1.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.btnFirst1, "erster Datensatz")
        '
        'lblSollZeiten
        '
        Me.lblSollZeiten.Location = New System.Drawing.Point(8, 404)
        Me.lblSollZeiten.Name = "lblSollZeiten"
        Me.lblSollZeiten.Size = New System.Drawing.Size(112, 21)
        Me.lblSollZeiten.TabIndex = 39
        Me.lblSollZeiten.Text = "Vorgaben Sollzeiten"
        Me.lblSollZeiten.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPrev1
        '
        Me.btnPrev1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrev1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_zurueck
        Me.btnPrev1.Location = New System.Drawing.Point(37, 6)
        Me.btnPrev1.Name = "btnPrev1"
        Me.btnPrev1.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev1.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.btnPrev1, "vorheriger Datensatz")
        '
        'btnNext1
        '
        Me.btnNext1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_vor
        Me.btnNext1.Location = New System.Drawing.Point(63, 6)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(25, 25)
        Me.btnNext1.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.btnNext1, "nächster Datensatz")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 272)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 20)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Stundenansätze 1-4"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Abteilung"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Bemerkungen"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Funktion"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "Kurzzeichen"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAdresse
        '
        Me.btnAdresse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdresse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdresse.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdresse.Image = CType(resources.GetObject("btnAdresse.Image"), System.Drawing.Image)
        Me.btnAdresse.Location = New System.Drawing.Point(606, 34)
        Me.btnAdresse.Name = "btnAdresse"
        Me.btnAdresse.Size = New System.Drawing.Size(25, 25)
        Me.btnAdresse.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAdresse, "Adresse wählen")
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cbMitGespSollzeit)
        Me.TabPage3.Controls.Add(Me.btnCopy2)
        Me.TabPage3.Controls.Add(Me.btnClose2)
        Me.TabPage3.Controls.Add(Me.btnDelete2)
        Me.TabPage3.Controls.Add(Me.btnNeu2)
        Me.TabPage3.Controls.Add(Me.btnChange2)
        Me.TabPage3.Controls.Add(Me.txtCode)
        Me.TabPage3.Controls.Add(Me.btnAlle2)
        Me.TabPage3.Controls.Add(Me.lblCode2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(926, 507)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = " Sollzeit "
        '
        'cbMitGespSollzeit
        '
        Me.cbMitGespSollzeit.Location = New System.Drawing.Point(620, 9)
        Me.cbMitGespSollzeit.Name = "cbMitGespSollzeit"
        Me.cbMitGespSollzeit.Size = New System.Drawing.Size(206, 20)
        Me.cbMitGespSollzeit.TabIndex = 7
        Me.cbMitGespSollzeit.Text = "gesperrte Sollzeiten anzeigen"
        Me.ToolTip1.SetToolTip(Me.cbMitGespSollzeit, "gesperrte Sollzeiten ein-/ausschalten")
        Me.cbMitGespSollzeit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnCopy2
        '
        Me.btnCopy2.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnCopy2.Location = New System.Drawing.Point(449, 7)
        Me.btnCopy2.Name = "btnCopy2"
        Me.btnCopy2.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy2.TabIndex = 5
        Me.btnCopy2.Text = "&Kopieren"
        Me.ToolTip1.SetToolTip(Me.btnCopy2, "Mitarbeiter löschen")
        Me.btnCopy2.UseAppStyling = False
        Me.btnCopy2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnClose2
        '
        Me.btnClose2.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose2.Location = New System.Drawing.Point(530, 7)
        Me.btnClose2.Name = "btnClose2"
        Me.btnClose2.Size = New System.Drawing.Size(75, 23)
        Me.btnClose2.TabIndex = 6
        Me.btnClose2.Text = "&Schliessen"
        Me.ToolTip1.SetToolTip(Me.btnClose2, "Fenster schliessen")
        Me.btnClose2.UseAppStyling = False
        Me.btnClose2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete2
        '
        Me.btnDelete2.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDelete2.Location = New System.Drawing.Point(368, 7)
        Me.btnDelete2.Name = "btnDelete2"
        Me.btnDelete2.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete2.TabIndex = 4
        Me.btnDelete2.Text = "&Löschen"
        Me.ToolTip1.SetToolTip(Me.btnDelete2, "Mitarbeiter löschen")
        Me.btnDelete2.UseAppStyling = False
        Me.btnDelete2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu2
        '
        Me.btnNeu2.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu2.Location = New System.Drawing.Point(206, 7)
        Me.btnNeu2.Name = "btnNeu2"
        Me.btnNeu2.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu2.TabIndex = 2
        Me.btnNeu2.Text = "&Neu"
        Me.ToolTip1.SetToolTip(Me.btnNeu2, "neuen Mitarbeiter erfassen")
        Me.btnNeu2.UseAppStyling = False
        Me.btnNeu2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnChange2
        '
        Me.btnChange2.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnChange2.Location = New System.Drawing.Point(287, 7)
        Me.btnChange2.Name = "btnChange2"
        Me.btnChange2.Size = New System.Drawing.Size(75, 23)
        Me.btnChange2.TabIndex = 3
        Me.btnChange2.Text = "&Ändern"
        Me.ToolTip1.SetToolTip(Me.btnChange2, "Detail Mitarbeiter wählen")
        Me.btnChange2.UseAppStyling = False
        Me.btnChange2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtCode
        '
        Me.txtCode.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtCode.Location = New System.Drawing.Point(52, 9)
        Me.txtCode.MaxLength = 6
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(104, 19)
        Me.txtCode.TabIndex = 0
        '
        'btnAlle2
        '
        Me.btnAlle2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle2.Image = CType(resources.GetObject("btnAlle2.Image"), System.Drawing.Image)
        Me.btnAlle2.Location = New System.Drawing.Point(162, 6)
        Me.btnAlle2.Name = "btnAlle2"
        Me.btnAlle2.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAlle2, "Suche löschen")
        '
        'lblCode2
        '
        Me.lblCode2.Location = New System.Drawing.Point(8, 8)
        Me.lblCode2.Name = "lblCode2"
        Me.lblCode2.Size = New System.Drawing.Size(38, 20)
        Me.lblCode2.TabIndex = 0
        Me.lblCode2.Text = "Code"
        Me.lblCode2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 540)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(934, 22)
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
        'frmMitarbeiter
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(934, 562)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(950, 600)
        Me.Name = "frmMitarbeiter"
        Me.Text = "Mitarbeiter bearbeiten"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtSucheKurzz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMitGesp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.umeDatumVisum1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.umeAusDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.umeEinDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMitarbeiterGesperrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStundenAnsatz8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStundenAnsatz7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStundenAnsatz6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStundenAnsatz5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStundenAnsatz4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStundenAnsatz3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStundenAnsatz2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneStundenAnsatz1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFunktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKurzzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.cbMitGespSollzeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
