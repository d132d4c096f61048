Partial Class frmAdmin
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdmin))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpEinstellungen = New System.Windows.Forms.TabPage()
        Me.cbPW = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtZoom = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbDicAus = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnMUpd = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbAutoUpdateAus = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnSave = New Infragistics.Win.Misc.UltraButton()
        Me.txtKW = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDPI = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tpRapExport = New System.Windows.Forms.TabPage()
        Me.dtpBisRapDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpVonRapDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtDateiExport = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtVerzExport = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnRapExport = New System.Windows.Forms.Button()
        Me.btnClose2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnOKRapExport = New Infragistics.Win.Misc.UltraButton()
        Me.tpRapImport = New System.Windows.Forms.TabPage()
        Me.txtVerzDateiImport = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSicherungsDatei = New System.Windows.Forms.Button()
        Me.btnClose3 = New Infragistics.Win.Misc.UltraButton()
        Me.btnOKRapImport = New Infragistics.Win.Misc.UltraButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tpUpdate = New System.Windows.Forms.TabPage()
        Me.btnLstEinlesen = New Infragistics.Win.Misc.UltraButton()
        Me.txtImportDB = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblImportDB = New System.Windows.Forms.Label()
        Me.btnDelDef = New Infragistics.Win.Misc.UltraButton()
        Me.btnDBrefresh = New Infragistics.Win.Misc.UltraButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnMitErstellen = New Infragistics.Win.Misc.UltraButton()
        Me.btnLeistungen = New Infragistics.Win.Misc.UltraButton()
        Me.btnProErstellen = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdrGru = New Infragistics.Win.Misc.UltraButton()
        Me.btnImportDatei = New System.Windows.Forms.Button()
        Me.txtFileName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtInfo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnUpdate = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose4 = New Infragistics.Win.Misc.UltraButton()
        Me.tpDiverses = New System.Windows.Forms.TabPage()
        Me.cbZahlungen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbLeistungen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtInfo2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbnurAdressen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtPW = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.KnopfVerz = New System.Windows.Forms.Button()
        Me.lblSage50Mandant = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnSageDebi = New Infragistics.Win.Misc.UltraButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbSetFlag = New System.Windows.Forms.RadioButton()
        Me.rbDelFlag = New System.Windows.Forms.RadioButton()
        Me.cmbBisFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblbisDatum = New System.Windows.Forms.Label()
        Me.lblvonDatum = New System.Windows.Forms.Label()
        Me.lblBisProjekt = New System.Windows.Forms.Label()
        Me.lblVonProjekt = New System.Windows.Forms.Label()
        Me.btnClose5 = New Infragistics.Win.Misc.UltraButton()
        Me.btnFlagEinAus = New Infragistics.Win.Misc.UltraButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tpEinstellungen.SuspendLayout()
        CType(Me.cbPW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbDicAus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAutoUpdateAus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDPI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRapExport.SuspendLayout()
        CType(Me.dtpBisRapDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonRapDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateiExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerzExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRapImport.SuspendLayout()
        CType(Me.txtVerzDateiImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpUpdate.SuspendLayout()
        CType(Me.txtImportDB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDiverses.SuspendLayout()
        CType(Me.cbZahlungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbLeistungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbnurAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 20)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Pfad Import"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 20)
        Me.Label8.TabIndex = 181
        Me.Label8.Text = "Verzeichnis Export"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(226, 102)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 20)
        Me.Label11.TabIndex = 185
        Me.Label11.Text = "bis"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 102)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 20)
        Me.Label9.TabIndex = 189
        Me.Label9.Text = "Zeitbereich von"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 20)
        Me.Label10.TabIndex = 264
        Me.Label10.Text = "Dateiname"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpEinstellungen)
        Me.TabControl1.Controls.Add(Me.tpRapExport)
        Me.TabControl1.Controls.Add(Me.tpRapImport)
        Me.TabControl1.Controls.Add(Me.tpUpdate)
        Me.TabControl1.Controls.Add(Me.tpDiverses)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1269, 661)
        Me.TabControl1.TabIndex = 266
        '
        'tpEinstellungen
        '
        Me.tpEinstellungen.Controls.Add(Me.cbPW)
        Me.tpEinstellungen.Controls.Add(Me.Label21)
        Me.tpEinstellungen.Controls.Add(Me.txtZoom)
        Me.tpEinstellungen.Controls.Add(Me.Label17)
        Me.tpEinstellungen.Controls.Add(Me.cbDicAus)
        Me.tpEinstellungen.Controls.Add(Me.Label14)
        Me.tpEinstellungen.Controls.Add(Me.Label15)
        Me.tpEinstellungen.Controls.Add(Me.Label13)
        Me.tpEinstellungen.Controls.Add(Me.btnMUpd)
        Me.tpEinstellungen.Controls.Add(Me.Label12)
        Me.tpEinstellungen.Controls.Add(Me.cbAutoUpdateAus)
        Me.tpEinstellungen.Controls.Add(Me.btnClose)
        Me.tpEinstellungen.Controls.Add(Me.btnSave)
        Me.tpEinstellungen.Controls.Add(Me.txtKW)
        Me.tpEinstellungen.Controls.Add(Me.Label3)
        Me.tpEinstellungen.Controls.Add(Me.txtDPI)
        Me.tpEinstellungen.Controls.Add(Me.Label6)
        Me.tpEinstellungen.Controls.Add(Me.Label4)
        Me.tpEinstellungen.Location = New System.Drawing.Point(4, 22)
        Me.tpEinstellungen.Name = "tpEinstellungen"
        Me.tpEinstellungen.Size = New System.Drawing.Size(1261, 635)
        Me.tpEinstellungen.TabIndex = 0
        Me.tpEinstellungen.Text = "Einstellungen"
        Me.tpEinstellungen.UseVisualStyleBackColor = True
        '
        'cbPW
        '
        Me.cbPW.Location = New System.Drawing.Point(173, 166)
        Me.cbPW.Name = "cbPW"
        Me.cbPW.Size = New System.Drawing.Size(288, 20)
        Me.cbPW.TabIndex = 57
        Me.cbPW.Text = "einschalten"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(24, 169)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(99, 13)
        Me.Label21.TabIndex = 56
        Me.Label21.Text = "Passwort speichern"
        '
        'txtZoom
        '
        Me.txtZoom.AutoSize = False
        Me.txtZoom.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.txtZoom.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtZoom.Location = New System.Drawing.Point(173, 118)
        Me.txtZoom.Margin = New System.Windows.Forms.Padding(0)
        Me.txtZoom.MaskClipMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtZoom.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiteralsWithPadding
        Me.txtZoom.MaskInput = "{LOC}-nnn"
        Me.txtZoom.Name = "txtZoom"
        Me.txtZoom.NullText = "0"
        Me.txtZoom.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZoom.Size = New System.Drawing.Size(48, 17)
        Me.txtZoom.TabIndex = 2
        Me.txtZoom.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(24, 120)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(105, 13)
        Me.Label17.TabIndex = 55
        Me.Label17.Text = "Zoom Auswertungen"
        '
        'cbDicAus
        '
        Me.cbDicAus.Location = New System.Drawing.Point(173, 143)
        Me.cbDicAus.Name = "cbDicAus"
        Me.cbDicAus.Size = New System.Drawing.Size(288, 20)
        Me.cbDicAus.TabIndex = 3
        Me.cbDicAus.Text = "ausschalten"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(24, 146)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 13)
        Me.Label14.TabIndex = 53
        Me.Label14.Text = "Wörterbuch"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(39, 239)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(105, 13)
        Me.Label15.TabIndex = 52
        Me.Label15.Text = "- beim Programmstart"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(39, 266)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 13)
        Me.Label13.TabIndex = 50
        Me.Label13.Text = "- manuell starten"
        '
        'btnMUpd
        '
        Me.btnMUpd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMUpd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMUpd.ForeColor = System.Drawing.SystemColors.Control
        Me.btnMUpd.Image = CType(resources.GetObject("btnMUpd.Image"), System.Drawing.Image)
        Me.btnMUpd.Location = New System.Drawing.Point(173, 260)
        Me.btnMUpd.Name = "btnMUpd"
        Me.btnMUpd.Size = New System.Drawing.Size(25, 25)
        Me.btnMUpd.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnMUpd, "manuelle Updateprüfung")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(24, 216)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 13)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "Updateprüfung"
        '
        'cbAutoUpdateAus
        '
        Me.cbAutoUpdateAus.Location = New System.Drawing.Point(173, 236)
        Me.cbAutoUpdateAus.Name = "cbAutoUpdateAus"
        Me.cbAutoUpdateAus.Size = New System.Drawing.Size(288, 20)
        Me.cbAutoUpdateAus.TabIndex = 4
        Me.cbAutoUpdateAus.Text = "Updateprüfung ausschalten"
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(209, 16)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSave
        '
        Me.btnSave.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnSave.Location = New System.Drawing.Point(128, 16)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 10
        Me.btnSave.Text = "&OK"
        Me.btnSave.UseAppStyling = False
        Me.btnSave.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtKW
        '
        Me.txtKW.AutoSize = False
        Me.txtKW.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.txtKW.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtKW.Location = New System.Drawing.Point(173, 95)
        Me.txtKW.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKW.MaskClipMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtKW.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiteralsWithPadding
        Me.txtKW.MaskInput = "{LOC}-nnn"
        Me.txtKW.Name = "txtKW"
        Me.txtKW.NullText = "0"
        Me.txtKW.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKW.Size = New System.Drawing.Size(48, 17)
        Me.txtKW.TabIndex = 1
        Me.txtKW.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "Korrektur KW"
        '
        'txtDPI
        '
        Me.txtDPI.AutoSize = False
        Me.txtDPI.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.txtDPI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtDPI.Location = New System.Drawing.Point(173, 72)
        Me.txtDPI.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDPI.MaskClipMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        Me.txtDPI.MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiteralsWithPadding
        Me.txtDPI.MaskInput = "{LOC}nnn"
        Me.txtDPI.Name = "txtDPI"
        Me.txtDPI.NullText = "0"
        Me.txtDPI.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDPI.Size = New System.Drawing.Size(48, 17)
        Me.txtDPI.TabIndex = 0
        Me.txtDPI.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 75)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = "DPI - Bildschirm"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(158, 13)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Grundeinstellungen Arbeitsplatz "
        '
        'tpRapExport
        '
        Me.tpRapExport.Controls.Add(Me.dtpBisRapDat)
        Me.tpRapExport.Controls.Add(Me.dtpVonRapDat)
        Me.tpRapExport.Controls.Add(Me.txtDateiExport)
        Me.tpRapExport.Controls.Add(Me.txtVerzExport)
        Me.tpRapExport.Controls.Add(Me.btnRapExport)
        Me.tpRapExport.Controls.Add(Me.btnClose2)
        Me.tpRapExport.Controls.Add(Me.btnOKRapExport)
        Me.tpRapExport.Controls.Add(Me.Label8)
        Me.tpRapExport.Controls.Add(Me.Label10)
        Me.tpRapExport.Controls.Add(Me.Label9)
        Me.tpRapExport.Controls.Add(Me.Label11)
        Me.tpRapExport.Location = New System.Drawing.Point(4, 22)
        Me.tpRapExport.Name = "tpRapExport"
        Me.tpRapExport.Size = New System.Drawing.Size(1261, 635)
        Me.tpRapExport.TabIndex = 1
        Me.tpRapExport.Text = "Rapporte exportieren"
        Me.tpRapExport.UseVisualStyleBackColor = True
        '
        'dtpBisRapDat
        '
        Me.dtpBisRapDat.Location = New System.Drawing.Point(254, 102)
        Me.dtpBisRapDat.Name = "dtpBisRapDat"
        Me.dtpBisRapDat.Size = New System.Drawing.Size(92, 21)
        Me.dtpBisRapDat.TabIndex = 4
        '
        'dtpVonRapDat
        '
        Me.dtpVonRapDat.Location = New System.Drawing.Point(128, 102)
        Me.dtpVonRapDat.Name = "dtpVonRapDat"
        Me.dtpVonRapDat.Size = New System.Drawing.Size(92, 21)
        Me.dtpVonRapDat.TabIndex = 3
        '
        'txtDateiExport
        '
        Me.txtDateiExport.Location = New System.Drawing.Point(128, 75)
        Me.txtDateiExport.Name = "txtDateiExport"
        Me.txtDateiExport.Size = New System.Drawing.Size(284, 21)
        Me.txtDateiExport.TabIndex = 2
        '
        'txtVerzExport
        '
        Me.txtVerzExport.Enabled = False
        Me.txtVerzExport.Location = New System.Drawing.Point(128, 48)
        Me.txtVerzExport.Name = "txtVerzExport"
        Me.txtVerzExport.Size = New System.Drawing.Size(544, 21)
        Me.txtVerzExport.TabIndex = 0
        '
        'btnRapExport
        '
        Me.btnRapExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRapExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRapExport.ForeColor = System.Drawing.SystemColors.Control
        Me.btnRapExport.Image = CType(resources.GetObject("btnRapExport.Image"), System.Drawing.Image)
        Me.btnRapExport.Location = New System.Drawing.Point(678, 46)
        Me.btnRapExport.Name = "btnRapExport"
        Me.btnRapExport.Size = New System.Drawing.Size(25, 25)
        Me.btnRapExport.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnRapExport, "Verzeichnis wählen")
        '
        'btnClose2
        '
        Me.btnClose2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnClose2.Location = New System.Drawing.Point(209, 16)
        Me.btnClose2.Name = "btnClose2"
        Me.btnClose2.Size = New System.Drawing.Size(75, 23)
        Me.btnClose2.TabIndex = 6
        Me.btnClose2.Text = "&Schliessen"
        Me.btnClose2.UseAppStyling = False
        Me.btnClose2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOKRapExport
        '
        Me.btnOKRapExport.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnOKRapExport.Location = New System.Drawing.Point(128, 16)
        Me.btnOKRapExport.Name = "btnOKRapExport"
        Me.btnOKRapExport.Size = New System.Drawing.Size(75, 23)
        Me.btnOKRapExport.TabIndex = 5
        Me.btnOKRapExport.Text = "&OK"
        Me.btnOKRapExport.UseAppStyling = False
        Me.btnOKRapExport.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'tpRapImport
        '
        Me.tpRapImport.Controls.Add(Me.txtVerzDateiImport)
        Me.tpRapImport.Controls.Add(Me.btnSicherungsDatei)
        Me.tpRapImport.Controls.Add(Me.btnClose3)
        Me.tpRapImport.Controls.Add(Me.btnOKRapImport)
        Me.tpRapImport.Controls.Add(Me.Label5)
        Me.tpRapImport.Location = New System.Drawing.Point(4, 22)
        Me.tpRapImport.Name = "tpRapImport"
        Me.tpRapImport.Size = New System.Drawing.Size(1261, 635)
        Me.tpRapImport.TabIndex = 3
        Me.tpRapImport.Text = "Rapporte importieren"
        Me.tpRapImport.UseVisualStyleBackColor = True
        '
        'txtVerzDateiImport
        '
        Me.txtVerzDateiImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerzDateiImport.Enabled = False
        Me.txtVerzDateiImport.Location = New System.Drawing.Point(128, 60)
        Me.txtVerzDateiImport.Name = "txtVerzDateiImport"
        Me.txtVerzDateiImport.Size = New System.Drawing.Size(1082, 21)
        Me.txtVerzDateiImport.TabIndex = 0
        '
        'btnSicherungsDatei
        '
        Me.btnSicherungsDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSicherungsDatei.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSicherungsDatei.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSicherungsDatei.ForeColor = System.Drawing.SystemColors.Control
        Me.btnSicherungsDatei.Image = My.Resources.Resources.branevo_siemi_icons_20px_ordner
        Me.btnSicherungsDatei.Location = New System.Drawing.Point(1216, 59)
        Me.btnSicherungsDatei.Name = "btnSicherungsDatei"
        Me.btnSicherungsDatei.Size = New System.Drawing.Size(25, 25)
        Me.btnSicherungsDatei.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnSicherungsDatei, "Verzeichnis wählen")
        '
        'btnClose3
        '
        Me.btnClose3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnClose3.Location = New System.Drawing.Point(209, 16)
        Me.btnClose3.Name = "btnClose3"
        Me.btnClose3.Size = New System.Drawing.Size(75, 23)
        Me.btnClose3.TabIndex = 3
        Me.btnClose3.Text = "&Schliessen"
        Me.btnClose3.UseAppStyling = False
        Me.btnClose3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOKRapImport
        '
        Me.btnOKRapImport.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnOKRapImport.Location = New System.Drawing.Point(128, 16)
        Me.btnOKRapImport.Name = "btnOKRapImport"
        Me.btnOKRapImport.Size = New System.Drawing.Size(75, 23)
        Me.btnOKRapImport.TabIndex = 2
        Me.btnOKRapImport.Text = "&OK"
        Me.btnOKRapImport.UseAppStyling = False
        Me.btnOKRapImport.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.TabIndex = 268
        Me.Label5.Text = "Datei Import"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpUpdate
        '
        Me.tpUpdate.Controls.Add(Me.btnLstEinlesen)
        Me.tpUpdate.Controls.Add(Me.txtImportDB)
        Me.tpUpdate.Controls.Add(Me.lblImportDB)
        Me.tpUpdate.Controls.Add(Me.btnDelDef)
        Me.tpUpdate.Controls.Add(Me.btnDBrefresh)
        Me.tpUpdate.Controls.Add(Me.Label7)
        Me.tpUpdate.Controls.Add(Me.Label2)
        Me.tpUpdate.Controls.Add(Me.btnMitErstellen)
        Me.tpUpdate.Controls.Add(Me.btnLeistungen)
        Me.tpUpdate.Controls.Add(Me.btnProErstellen)
        Me.tpUpdate.Controls.Add(Me.UltraButton1)
        Me.tpUpdate.Controls.Add(Me.btnAdrGru)
        Me.tpUpdate.Controls.Add(Me.btnImportDatei)
        Me.tpUpdate.Controls.Add(Me.txtFileName)
        Me.tpUpdate.Controls.Add(Me.txtInfo)
        Me.tpUpdate.Controls.Add(Me.btnUpdate)
        Me.tpUpdate.Controls.Add(Me.btnClose4)
        Me.tpUpdate.Controls.Add(Me.Label1)
        Me.tpUpdate.Location = New System.Drawing.Point(4, 22)
        Me.tpUpdate.Name = "tpUpdate"
        Me.tpUpdate.Size = New System.Drawing.Size(1261, 635)
        Me.tpUpdate.TabIndex = 2
        Me.tpUpdate.Text = "Datenbank"
        Me.tpUpdate.UseVisualStyleBackColor = True
        '
        'btnLstEinlesen
        '
        Me.btnLstEinlesen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnLstEinlesen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnLstEinlesen.Location = New System.Drawing.Point(808, 10)
        Me.btnLstEinlesen.Name = "btnLstEinlesen"
        Me.btnLstEinlesen.Size = New System.Drawing.Size(142, 23)
        Me.btnLstEinlesen.TabIndex = 110
        Me.btnLstEinlesen.Text = "Leistungen übernehmen"
        Me.btnLstEinlesen.UseAppStyling = False
        Me.btnLstEinlesen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.btnLstEinlesen.Visible = False
        '
        'txtImportDB
        '
        Me.txtImportDB.Enabled = False
        Me.txtImportDB.Location = New System.Drawing.Point(808, 39)
        Me.txtImportDB.Name = "txtImportDB"
        Me.txtImportDB.Size = New System.Drawing.Size(437, 21)
        Me.txtImportDB.TabIndex = 109
        Me.txtImportDB.Visible = False
        '
        'lblImportDB
        '
        Me.lblImportDB.Location = New System.Drawing.Point(734, 40)
        Me.lblImportDB.Name = "lblImportDB"
        Me.lblImportDB.Size = New System.Drawing.Size(68, 20)
        Me.lblImportDB.TabIndex = 108
        Me.lblImportDB.Text = "Import DB"
        Me.lblImportDB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblImportDB.Visible = False
        '
        'btnDelDef
        '
        Me.btnDelDef.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnDelDef.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDelDef.Location = New System.Drawing.Point(144, 97)
        Me.btnDelDef.Name = "btnDelDef"
        Me.btnDelDef.Size = New System.Drawing.Size(187, 23)
        Me.btnDelDef.TabIndex = 107
        Me.btnDelDef.Text = "&Gelöschte Daten entfernen"
        Me.btnDelDef.UseAppStyling = False
        Me.btnDelDef.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDBrefresh
        '
        Me.btnDBrefresh.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnDBrefresh.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDBrefresh.Location = New System.Drawing.Point(144, 68)
        Me.btnDBrefresh.Name = "btnDBrefresh"
        Me.btnDBrefresh.Size = New System.Drawing.Size(187, 23)
        Me.btnDBrefresh.TabIndex = 106
        Me.btnDBrefresh.Text = "&Datenintegrität prüfen"
        Me.btnDBrefresh.UseAppStyling = False
        Me.btnDBrefresh.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(136, 20)
        Me.Label7.TabIndex = 105
        Me.Label7.Text = "Update"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 153)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 20)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Information"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMitErstellen
        '
        Me.btnMitErstellen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnMitErstellen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnMitErstellen.Location = New System.Drawing.Point(592, 97)
        Me.btnMitErstellen.Name = "btnMitErstellen"
        Me.btnMitErstellen.Size = New System.Drawing.Size(117, 23)
        Me.btnMitErstellen.TabIndex = 103
        Me.btnMitErstellen.Text = "&Mitarbeiter eröffnen"
        Me.btnMitErstellen.UseAppStyling = False
        Me.btnMitErstellen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.btnMitErstellen.Visible = False
        '
        'btnLeistungen
        '
        Me.btnLeistungen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnLeistungen.Location = New System.Drawing.Point(399, 97)
        Me.btnLeistungen.Name = "btnLeistungen"
        Me.btnLeistungen.Size = New System.Drawing.Size(187, 23)
        Me.btnLeistungen.TabIndex = 1
        Me.btnLeistungen.Text = "&Leistungen+Artikel importieren"
        Me.btnLeistungen.UseAppStyling = False
        Me.btnLeistungen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.btnLeistungen.Visible = False
        '
        'btnProErstellen
        '
        Me.btnProErstellen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnProErstellen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnProErstellen.Location = New System.Drawing.Point(715, 97)
        Me.btnProErstellen.Name = "btnProErstellen"
        Me.btnProErstellen.Size = New System.Drawing.Size(117, 23)
        Me.btnProErstellen.TabIndex = 7
        Me.btnProErstellen.Text = "&Projekte eröffnen"
        Me.btnProErstellen.UseAppStyling = False
        Me.btnProErstellen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.btnProErstellen.Visible = False
        '
        'UltraButton1
        '
        Me.UltraButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.UltraButton1.Location = New System.Drawing.Point(838, 97)
        Me.UltraButton1.Name = "UltraButton1"
        Me.UltraButton1.Size = New System.Drawing.Size(75, 23)
        Me.UltraButton1.TabIndex = 9
        Me.UltraButton1.Text = "&Korrektur"
        Me.UltraButton1.UseAppStyling = False
        Me.UltraButton1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraButton1.Visible = False
        '
        'btnAdrGru
        '
        Me.btnAdrGru.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnAdrGru.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAdrGru.Location = New System.Drawing.Point(919, 97)
        Me.btnAdrGru.Name = "btnAdrGru"
        Me.btnAdrGru.Size = New System.Drawing.Size(75, 23)
        Me.btnAdrGru.TabIndex = 8
        Me.btnAdrGru.Text = "&Korrektur"
        Me.btnAdrGru.UseAppStyling = False
        Me.btnAdrGru.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.btnAdrGru.Visible = False
        '
        'btnImportDatei
        '
        Me.btnImportDatei.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImportDatei.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImportDatei.ForeColor = System.Drawing.SystemColors.Control
        Me.btnImportDatei.Image = My.Resources.Resources.branevo_siemi_icons_20px_ordner
        Me.btnImportDatei.Location = New System.Drawing.Point(694, 123)
        Me.btnImportDatei.Name = "btnImportDatei"
        Me.btnImportDatei.Size = New System.Drawing.Size(25, 25)
        Me.btnImportDatei.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnImportDatei, "Verzeichnis wählen")
        Me.btnImportDatei.Visible = False
        '
        'txtFileName
        '
        Me.txtFileName.Enabled = False
        Me.txtFileName.Location = New System.Drawing.Point(144, 126)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(544, 21)
        Me.txtFileName.TabIndex = 11
        Me.txtFileName.Visible = False
        '
        'txtInfo
        '
        Me.txtInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtInfo.Location = New System.Drawing.Point(144, 153)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfo.Size = New System.Drawing.Size(1101, 475)
        Me.txtInfo.TabIndex = 10
        '
        'btnUpdate
        '
        Me.btnUpdate.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnUpdate.Location = New System.Drawing.Point(144, 39)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(187, 23)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Text = "Update auf Version 2018 1.06"
        Me.btnUpdate.UseAppStyling = False
        Me.btnUpdate.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnClose4
        '
        Me.btnClose4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnClose4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose4.Location = New System.Drawing.Point(144, 10)
        Me.btnClose4.Name = "btnClose4"
        Me.btnClose4.Size = New System.Drawing.Size(75, 23)
        Me.btnClose4.TabIndex = 0
        Me.btnClose4.Text = "&Schliessen"
        Me.btnClose4.UseAppStyling = False
        Me.btnClose4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'tpDiverses
        '
        Me.tpDiverses.Controls.Add(Me.cbZahlungen)
        Me.tpDiverses.Controls.Add(Me.cbLeistungen)
        Me.tpDiverses.Controls.Add(Me.Label16)
        Me.tpDiverses.Controls.Add(Me.txtInfo2)
        Me.tpDiverses.Controls.Add(Me.cbnurAdressen)
        Me.tpDiverses.Controls.Add(Me.Label20)
        Me.tpDiverses.Controls.Add(Me.txtPW)
        Me.tpDiverses.Controls.Add(Me.Label19)
        Me.tpDiverses.Controls.Add(Me.KnopfVerz)
        Me.tpDiverses.Controls.Add(Me.lblSage50Mandant)
        Me.tpDiverses.Controls.Add(Me.Label18)
        Me.tpDiverses.Controls.Add(Me.btnSageDebi)
        Me.tpDiverses.Controls.Add(Me.GroupBox1)
        Me.tpDiverses.Controls.Add(Me.cmbBisFakNr)
        Me.tpDiverses.Controls.Add(Me.cmbVonFakNr)
        Me.tpDiverses.Controls.Add(Me.lblbisDatum)
        Me.tpDiverses.Controls.Add(Me.lblvonDatum)
        Me.tpDiverses.Controls.Add(Me.lblBisProjekt)
        Me.tpDiverses.Controls.Add(Me.lblVonProjekt)
        Me.tpDiverses.Controls.Add(Me.btnClose5)
        Me.tpDiverses.Controls.Add(Me.btnFlagEinAus)
        Me.tpDiverses.Location = New System.Drawing.Point(4, 22)
        Me.tpDiverses.Name = "tpDiverses"
        Me.tpDiverses.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDiverses.Size = New System.Drawing.Size(1261, 635)
        Me.tpDiverses.TabIndex = 4
        Me.tpDiverses.Text = "Diverses"
        Me.tpDiverses.UseVisualStyleBackColor = True
        '
        'cbZahlungen
        '
        Me.cbZahlungen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.CheckBox3D
        Me.cbZahlungen.Checked = True
        Me.cbZahlungen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbZahlungen.Location = New System.Drawing.Point(312, 93)
        Me.cbZahlungen.Name = "cbZahlungen"
        Me.cbZahlungen.Size = New System.Drawing.Size(110, 20)
        Me.cbZahlungen.TabIndex = 293
        Me.cbZahlungen.Text = "Zahlungen"
        Me.cbZahlungen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbLeistungen
        '
        Me.cbLeistungen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.CheckBox3D
        Me.cbLeistungen.Checked = True
        Me.cbLeistungen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLeistungen.Location = New System.Drawing.Point(312, 70)
        Me.cbLeistungen.Name = "cbLeistungen"
        Me.cbLeistungen.Size = New System.Drawing.Size(110, 20)
        Me.cbLeistungen.TabIndex = 292
        Me.cbLeistungen.Text = "Leistungen"
        Me.cbLeistungen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(3, 216)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(99, 20)
        Me.Label16.TabIndex = 291
        Me.Label16.Text = "Informationen"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtInfo2
        '
        Me.txtInfo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtInfo2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo2.Location = New System.Drawing.Point(110, 217)
        Me.txtInfo2.Multiline = True
        Me.txtInfo2.Name = "txtInfo2"
        Me.txtInfo2.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfo2.Size = New System.Drawing.Size(1133, 411)
        Me.txtInfo2.TabIndex = 8
        Me.txtInfo2.WordWrap = False
        '
        'cbnurAdressen
        '
        Me.cbnurAdressen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.CheckBox3D
        Me.cbnurAdressen.Checked = True
        Me.cbnurAdressen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbnurAdressen.Location = New System.Drawing.Point(110, 175)
        Me.cbnurAdressen.Name = "cbnurAdressen"
        Me.cbnurAdressen.Size = New System.Drawing.Size(129, 20)
        Me.cbnurAdressen.TabIndex = 6
        Me.cbnurAdressen.Text = "nur Adressen"
        Me.cbnurAdressen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(309, 152)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(96, 20)
        Me.Label20.TabIndex = 289
        Me.Label20.Text = "Mandant"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPW
        '
        Me.txtPW.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPW.Location = New System.Drawing.Point(428, 174)
        Me.txtPW.MaxLength = 25
        Me.txtPW.Name = "txtPW"
        Me.txtPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPW.Size = New System.Drawing.Size(80, 19)
        Me.txtPW.TabIndex = 7
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(309, 173)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 20)
        Me.Label19.TabIndex = 288
        Me.Label19.Text = "Passwort"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KnopfVerz
        '
        Me.KnopfVerz.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KnopfVerz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.KnopfVerz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KnopfVerz.ForeColor = System.Drawing.SystemColors.Control
        Me.KnopfVerz.Image = CType(resources.GetObject("KnopfVerz.Image"), System.Drawing.Image)
        Me.KnopfVerz.Location = New System.Drawing.Point(1218, 150)
        Me.KnopfVerz.Name = "KnopfVerz"
        Me.KnopfVerz.Size = New System.Drawing.Size(25, 25)
        Me.KnopfVerz.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.KnopfVerz, "Sage 50 Mandant wählen")
        '
        'lblSage50Mandant
        '
        Me.lblSage50Mandant.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSage50Mandant.Location = New System.Drawing.Point(427, 152)
        Me.lblSage50Mandant.Name = "lblSage50Mandant"
        Me.lblSage50Mandant.Size = New System.Drawing.Size(785, 20)
        Me.lblSage50Mandant.TabIndex = 287
        Me.lblSage50Mandant.Text = "c:\Programme\Sesam\Data"
        Me.lblSage50Mandant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(107, 152)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(183, 20)
        Me.Label18.TabIndex = 286
        Me.Label18.Text = "Debitoren von Sage50 einlesen"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSageDebi
        '
        Me.btnSageDebi.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnSageDebi.Location = New System.Drawing.Point(8, 151)
        Me.btnSageDebi.Name = "btnSageDebi"
        Me.btnSageDebi.Size = New System.Drawing.Size(75, 23)
        Me.btnSageDebi.TabIndex = 4
        Me.btnSageDebi.Text = "&OK"
        Me.btnSageDebi.UseAppStyling = False
        Me.btnSageDebi.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbSetFlag)
        Me.GroupBox1.Controls.Add(Me.rbDelFlag)
        Me.GroupBox1.Location = New System.Drawing.Point(110, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(196, 71)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Transferflag Fibu und Debitoren"
        '
        'rbSetFlag
        '
        Me.rbSetFlag.AutoSize = True
        Me.rbSetFlag.Location = New System.Drawing.Point(25, 42)
        Me.rbSetFlag.Name = "rbSetFlag"
        Me.rbSetFlag.Size = New System.Drawing.Size(59, 17)
        Me.rbSetFlag.TabIndex = 179
        Me.rbSetFlag.Text = " setzen"
        Me.rbSetFlag.UseVisualStyleBackColor = True
        '
        'rbDelFlag
        '
        Me.rbDelFlag.AutoSize = True
        Me.rbDelFlag.Checked = True
        Me.rbDelFlag.Location = New System.Drawing.Point(25, 19)
        Me.rbDelFlag.Name = "rbDelFlag"
        Me.rbDelFlag.Size = New System.Drawing.Size(65, 17)
        Me.rbDelFlag.TabIndex = 178
        Me.rbDelFlag.TabStop = True
        Me.rbDelFlag.Text = " löschen"
        Me.rbDelFlag.UseVisualStyleBackColor = True
        '
        'cmbBisFakNr
        '
        Me.cmbBisFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisFakNr.HasMRUList = True
        Me.cmbBisFakNr.LimitToList = True
        Me.cmbBisFakNr.Location = New System.Drawing.Point(428, 94)
        Me.cmbBisFakNr.MaxLength = 8
        Me.cmbBisFakNr.Name = "cmbBisFakNr"
        Me.cmbBisFakNr.Nullable = False
        Me.cmbBisFakNr.Size = New System.Drawing.Size(100, 19)
        Me.cmbBisFakNr.TabIndex = 3
        Me.cmbBisFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonFakNr
        '
        Me.cmbVonFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonFakNr.HasMRUList = True
        Me.cmbVonFakNr.LimitToList = True
        Me.cmbVonFakNr.Location = New System.Drawing.Point(428, 70)
        Me.cmbVonFakNr.MaxLength = 8
        Me.cmbVonFakNr.Name = "cmbVonFakNr"
        Me.cmbVonFakNr.Nullable = False
        Me.cmbVonFakNr.Size = New System.Drawing.Size(100, 19)
        Me.cmbVonFakNr.TabIndex = 2
        Me.cmbVonFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblbisDatum
        '
        Me.lblbisDatum.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblbisDatum.Location = New System.Drawing.Point(540, 93)
        Me.lblbisDatum.Name = "lblbisDatum"
        Me.lblbisDatum.Size = New System.Drawing.Size(64, 20)
        Me.lblbisDatum.TabIndex = 175
        Me.lblbisDatum.Text = "bis Datum"
        Me.lblbisDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblvonDatum
        '
        Me.lblvonDatum.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblvonDatum.Location = New System.Drawing.Point(542, 69)
        Me.lblvonDatum.Name = "lblvonDatum"
        Me.lblvonDatum.Size = New System.Drawing.Size(64, 20)
        Me.lblvonDatum.TabIndex = 174
        Me.lblvonDatum.Text = "von Datum"
        Me.lblvonDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBisProjekt
        '
        Me.lblBisProjekt.AutoSize = True
        Me.lblBisProjekt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBisProjekt.Location = New System.Drawing.Point(612, 93)
        Me.lblBisProjekt.Name = "lblBisProjekt"
        Me.lblBisProjekt.Size = New System.Drawing.Size(40, 13)
        Me.lblBisProjekt.TabIndex = 173
        Me.lblBisProjekt.Text = "Projekt"
        Me.lblBisProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonProjekt
        '
        Me.lblVonProjekt.AutoSize = True
        Me.lblVonProjekt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVonProjekt.Location = New System.Drawing.Point(612, 69)
        Me.lblVonProjekt.Name = "lblVonProjekt"
        Me.lblVonProjekt.Size = New System.Drawing.Size(40, 13)
        Me.lblVonProjekt.TabIndex = 172
        Me.lblVonProjekt.Text = "Projekt"
        Me.lblVonProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose5
        '
        Me.btnClose5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnClose5.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose5.Location = New System.Drawing.Point(110, 16)
        Me.btnClose5.Name = "btnClose5"
        Me.btnClose5.Size = New System.Drawing.Size(75, 23)
        Me.btnClose5.TabIndex = 10
        Me.btnClose5.Text = "&Schliessen"
        Me.btnClose5.UseAppStyling = False
        Me.btnClose5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnFlagEinAus
        '
        Me.btnFlagEinAus.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnFlagEinAus.Location = New System.Drawing.Point(8, 52)
        Me.btnFlagEinAus.Name = "btnFlagEinAus"
        Me.btnFlagEinAus.Size = New System.Drawing.Size(75, 23)
        Me.btnFlagEinAus.TabIndex = 0
        Me.btnFlagEinAus.Text = "&OK"
        Me.btnFlagEinAus.UseAppStyling = False
        Me.btnFlagEinAus.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'frmAdmin
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(1277, 662)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(860, 700)
        Me.Name = "frmAdmin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administration"
        Me.TabControl1.ResumeLayout(False)
        Me.tpEinstellungen.ResumeLayout(False)
        Me.tpEinstellungen.PerformLayout()
        CType(Me.cbPW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbDicAus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAutoUpdateAus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDPI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpRapExport.ResumeLayout(False)
        Me.tpRapExport.PerformLayout()
        CType(Me.dtpBisRapDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonRapDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateiExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerzExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpRapImport.ResumeLayout(False)
        Me.tpRapImport.PerformLayout()
        CType(Me.txtVerzDateiImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpUpdate.ResumeLayout(False)
        Me.tpUpdate.PerformLayout()
        CType(Me.txtImportDB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDiverses.ResumeLayout(False)
        Me.tpDiverses.PerformLayout()
        CType(Me.cbZahlungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbLeistungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbnurAdressen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
