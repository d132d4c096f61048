<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFakturenZahlungenBearbeiten
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFakturenZahlungenBearbeiten))
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblWaehrung = New System.Windows.Forms.Label()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblWaehrung1 = New System.Windows.Forms.Label()
        Me.lblWaehrung2 = New System.Windows.Forms.Label()
        Me.cbAbzuege = New System.Windows.Forms.CheckBox()
        Me.cbGutschrift = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblWaehrung3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbAuszahlung = New System.Windows.Forms.CheckBox()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton()
        Me.dtpFakDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.uneFakNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtBezeichnung = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uneAnzahlFW = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cmbWaehrung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBanken = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneMWST1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMWST2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMWST3 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.txtKommentar = New System.Windows.Forms.RichTextBox()
        Me.cbGutschriftKunde = New System.Windows.Forms.CheckBox()
        CType(Me.dtpFakDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahlFW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMWST1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMWST2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMWST3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 20)
        Me.Label8.TabIndex = 268
        Me.Label8.Text = "Bezeichnung"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 20)
        Me.Label7.TabIndex = 267
        Me.Label7.Text = "Zahlungsdatum"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 20)
        Me.Label6.TabIndex = 266
        Me.Label6.Text = "Faktura-Nr."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWaehrung
        '
        Me.lblWaehrung.Location = New System.Drawing.Point(229, 145)
        Me.lblWaehrung.Name = "lblWaehrung"
        Me.lblWaehrung.Size = New System.Drawing.Size(72, 20)
        Me.lblWaehrung.TabIndex = 271
        Me.lblWaehrung.Text = "Fr."
        Me.lblWaehrung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Location = New System.Drawing.Point(8, 145)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(88, 20)
        Me.lblAnzahl.TabIndex = 270
        Me.lblAnzahl.Text = "Betrag"
        Me.lblAnzahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 195)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 20)
        Me.Label1.TabIndex = 272
        Me.Label1.Text = "Geldkonto"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 294)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 20)
        Me.Label2.TabIndex = 273
        Me.Label2.Text = "MWST red. Satz"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 318)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 20)
        Me.Label3.TabIndex = 274
        Me.Label3.Text = "MWST norm. Satz"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWaehrung1
        '
        Me.lblWaehrung1.Location = New System.Drawing.Point(232, 294)
        Me.lblWaehrung1.Name = "lblWaehrung1"
        Me.lblWaehrung1.Size = New System.Drawing.Size(48, 20)
        Me.lblWaehrung1.TabIndex = 277
        Me.lblWaehrung1.Text = "Fr."
        Me.lblWaehrung1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWaehrung2
        '
        Me.lblWaehrung2.Location = New System.Drawing.Point(232, 318)
        Me.lblWaehrung2.Name = "lblWaehrung2"
        Me.lblWaehrung2.Size = New System.Drawing.Size(48, 20)
        Me.lblWaehrung2.TabIndex = 278
        Me.lblWaehrung2.Text = "Fr."
        Me.lblWaehrung2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbAbzuege
        '
        Me.cbAbzuege.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAbzuege.Location = New System.Drawing.Point(232, 71)
        Me.cbAbzuege.Name = "cbAbzuege"
        Me.cbAbzuege.Size = New System.Drawing.Size(104, 24)
        Me.cbAbzuege.TabIndex = 10
        Me.cbAbzuege.Text = "Abzüge (Skonti)"
        '
        'cbGutschrift
        '
        Me.cbGutschrift.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGutschrift.Location = New System.Drawing.Point(344, 71)
        Me.cbGutschrift.Name = "cbGutschrift"
        Me.cbGutschrift.Size = New System.Drawing.Size(165, 24)
        Me.cbGutschrift.TabIndex = 11
        Me.cbGutschrift.Text = "Gutschriften (Einnahmen)"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 343)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 20)
        Me.Label4.TabIndex = 280
        Me.Label4.Text = "Betrag Export"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWaehrung3
        '
        Me.lblWaehrung3.Location = New System.Drawing.Point(232, 343)
        Me.lblWaehrung3.Name = "lblWaehrung3"
        Me.lblWaehrung3.Size = New System.Drawing.Size(48, 20)
        Me.lblWaehrung3.TabIndex = 282
        Me.lblWaehrung3.Text = "Fr."
        Me.lblWaehrung3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 223)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 20)
        Me.Label5.TabIndex = 284
        Me.Label5.Text = "Kommentar"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 170)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 20)
        Me.Label9.TabIndex = 285
        Me.Label9.Text = "Betrag FW"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbAuszahlung
        '
        Me.cbAuszahlung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAuszahlung.Location = New System.Drawing.Point(515, 72)
        Me.cbAuszahlung.Name = "cbAuszahlung"
        Me.cbAuszahlung.Size = New System.Drawing.Size(207, 24)
        Me.cbAuszahlung.TabIndex = 12
        Me.cbAuszahlung.Text = "Auszahlungen (Rückzahlungen)"
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(209, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 15
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpeichern
        '
        Me.btnSpeichern.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnSpeichern.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSpeichern.Location = New System.Drawing.Point(128, 11)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 14
        Me.btnSpeichern.Text = "&Speichern"
        Me.btnSpeichern.UseAppStyling = False
        Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'dtpFakDat
        '
        Me.dtpFakDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpFakDat.Location = New System.Drawing.Point(128, 74)
        Me.dtpFakDat.Name = "dtpFakDat"
        Me.dtpFakDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpFakDat.Size = New System.Drawing.Size(90, 19)
        Me.dtpFakDat.TabIndex = 0
        Me.dtpFakDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneFakNr
        '
        Me.uneFakNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFakNr.Enabled = False
        Me.uneFakNr.Location = New System.Drawing.Point(128, 50)
        Me.uneFakNr.MaskInput = "{LOC}nnnnnnnn"
        Me.uneFakNr.Name = "uneFakNr"
        Me.uneFakNr.NullText = "0"
        Me.uneFakNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneFakNr.Size = New System.Drawing.Size(90, 19)
        Me.uneFakNr.TabIndex = 100
        Me.uneFakNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.uneFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtBezeichnung
        '
        Me.txtBezeichnung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBezeichnung.Location = New System.Drawing.Point(128, 121)
        Me.txtBezeichnung.MaxLength = 200
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.Size = New System.Drawing.Size(572, 19)
        Me.txtBezeichnung.TabIndex = 1
        '
        'uneAnzahlFW
        '
        Me.uneAnzahlFW.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzahlFW.Location = New System.Drawing.Point(128, 171)
        Me.uneAnzahlFW.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneAnzahlFW.Name = "uneAnzahlFW"
        Me.uneAnzahlFW.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnzahlFW.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahlFW.Size = New System.Drawing.Size(90, 19)
        Me.uneAnzahlFW.TabIndex = 50
        Me.uneAnzahlFW.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneAnzahl
        '
        Me.uneAnzahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzahl.Location = New System.Drawing.Point(128, 146)
        Me.uneAnzahl.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.NullText = "0"
        Me.uneAnzahl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahl.Size = New System.Drawing.Size(90, 19)
        Me.uneAnzahl.TabIndex = 2
        Me.uneAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'cmbWaehrung
        '
        Me.cmbWaehrung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbWaehrung.LimitToList = True
        Me.cmbWaehrung.Location = New System.Drawing.Point(232, 171)
        Me.cmbWaehrung.MaxLength = 10
        Me.cmbWaehrung.Name = "cmbWaehrung"
        Me.cmbWaehrung.Size = New System.Drawing.Size(73, 19)
        Me.cmbWaehrung.TabIndex = 51
        '
        'cmbBanken
        '
        Me.cmbBanken.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBanken.HasMRUList = True
        Me.cmbBanken.LimitToList = True
        Me.cmbBanken.Location = New System.Drawing.Point(128, 196)
        Me.cmbBanken.MaxLength = 200
        Me.cmbBanken.Name = "cmbBanken"
        Me.cmbBanken.Nullable = False
        Me.cmbBanken.Size = New System.Drawing.Size(572, 19)
        Me.cmbBanken.TabIndex = 5
        Me.cmbBanken.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneMWST1
        '
        Me.uneMWST1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMWST1.Enabled = False
        Me.uneMWST1.Location = New System.Drawing.Point(128, 295)
        Me.uneMWST1.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneMWST1.Name = "uneMWST1"
        Me.uneMWST1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMWST1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMWST1.Size = New System.Drawing.Size(90, 19)
        Me.uneMWST1.TabIndex = 7
        Me.uneMWST1.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneMWST2
        '
        Me.uneMWST2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMWST2.Enabled = False
        Me.uneMWST2.Location = New System.Drawing.Point(128, 319)
        Me.uneMWST2.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneMWST2.Name = "uneMWST2"
        Me.uneMWST2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMWST2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMWST2.Size = New System.Drawing.Size(90, 19)
        Me.uneMWST2.TabIndex = 8
        Me.uneMWST2.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneMWST3
        '
        Me.uneMWST3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMWST3.Enabled = False
        Me.uneMWST3.Location = New System.Drawing.Point(128, 344)
        Me.uneMWST3.MaskInput = "{LOC}-nn,nnn,nnn.nn"
        Me.uneMWST3.Name = "uneMWST3"
        Me.uneMWST3.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMWST3.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMWST3.Size = New System.Drawing.Size(90, 19)
        Me.uneMWST3.TabIndex = 9
        Me.uneMWST3.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 411)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(766, 22)
        Me.StatusStrip1.TabIndex = 286
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 21)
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
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(311, 174)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(149, 13)
        Me.Label10.TabIndex = 287
        Me.Label10.Text = "Informativ, keine Umrechnung"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjekt
        '
        Me.lblProjekt.Location = New System.Drawing.Point(229, 49)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(440, 20)
        Me.lblProjekt.TabIndex = 288
        Me.lblProjekt.Text = "Projekt"
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKommentar
        '
        Me.txtKommentar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKommentar.Location = New System.Drawing.Point(128, 221)
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(572, 70)
        Me.txtKommentar.TabIndex = 6
        Me.txtKommentar.Text = ""
        '
        'cbGutschriftKunde
        '
        Me.cbGutschriftKunde.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGutschriftKunde.Location = New System.Drawing.Point(232, 91)
        Me.cbGutschriftKunde.Name = "cbGutschriftKunde"
        Me.cbGutschriftKunde.Size = New System.Drawing.Size(309, 24)
        Me.cbGutschriftKunde.TabIndex = 13
        Me.cbGutschriftKunde.Text = "Gutschrift an Kunde bezahlt (Rechnung negativ)"
        '
        'frmFakturenZahlungenBearbeiten
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(766, 433)
        Me.Controls.Add(Me.cbGutschriftKunde)
        Me.Controls.Add(Me.txtKommentar)
        Me.Controls.Add(Me.lblProjekt)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.uneMWST3)
        Me.Controls.Add(Me.uneMWST2)
        Me.Controls.Add(Me.uneMWST1)
        Me.Controls.Add(Me.cmbBanken)
        Me.Controls.Add(Me.uneAnzahlFW)
        Me.Controls.Add(Me.uneAnzahl)
        Me.Controls.Add(Me.cmbWaehrung)
        Me.Controls.Add(Me.txtBezeichnung)
        Me.Controls.Add(Me.dtpFakDat)
        Me.Controls.Add(Me.uneFakNr)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.cbAuszahlung)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblWaehrung3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbGutschrift)
        Me.Controls.Add(Me.cbAbzuege)
        Me.Controls.Add(Me.lblWaehrung2)
        Me.Controls.Add(Me.lblWaehrung1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblWaehrung)
        Me.Controls.Add(Me.lblAnzahl)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFakturenZahlungenBearbeiten"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fakturen - Zahlungen bearbeiten"
        CType(Me.dtpFakDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahlFW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbWaehrung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMWST1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMWST2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMWST3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblWaehrung As System.Windows.Forms.Label
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblWaehrung1 As System.Windows.Forms.Label
    Friend WithEvents lblWaehrung2 As System.Windows.Forms.Label
    Friend WithEvents cbAbzuege As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblWaehrung3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbGutschrift As System.Windows.Forms.CheckBox
    Friend WithEvents cbAuszahlung As System.Windows.Forms.CheckBox
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dtpFakDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents uneFakNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtBezeichnung As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uneAnzahlFW As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmbWaehrung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBanken As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneMWST1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMWST2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMWST3 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblProjekt As System.Windows.Forms.Label
    Friend WithEvents txtKommentar As System.Windows.Forms.RichTextBox
    Friend WithEvents cbGutschriftKunde As System.Windows.Forms.CheckBox
End Class
