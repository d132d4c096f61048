<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusRapArbD
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusRapArbD))
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbFakturierte = New System.Windows.Forms.RadioButton()
        Me.rbOffene = New System.Windows.Forms.RadioButton()
        Me.rbAlle = New System.Windows.Forms.RadioButton()
        Me.rbBudget = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.lblBis = New System.Windows.Forms.Label()
        Me.lblZeitbereich = New System.Windows.Forms.Label()
        Me.cbProUebersicht = New System.Windows.Forms.CheckBox()
        Me.gbSort = New System.Windows.Forms.GroupBox()
        Me.rbProNr = New System.Windows.Forms.RadioButton()
        Me.rbPro = New System.Windows.Forms.RadioButton()
        Me.lblGJahr = New System.Windows.Forms.Label()
        Me.cbProUebersichtJahr = New System.Windows.Forms.CheckBox()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmbGJahr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblRapZusatz = New System.Windows.Forms.Label()
        Me.uneJahr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.GroupBox2.SuspendLayout()
        Me.gbSort.SuspendLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 274)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 20)
        Me.Label8.TabIndex = 217
        Me.Label8.Text = "Abteilung Mitarbeiter"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbAufgaben)
        Me.GroupBox2.Controls.Add(Me.rbFakturierte)
        Me.GroupBox2.Controls.Add(Me.rbOffene)
        Me.GroupBox2.Controls.Add(Me.rbAlle)
        Me.GroupBox2.Controls.Add(Me.rbBudget)
        Me.GroupBox2.Location = New System.Drawing.Point(122, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 128)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Leistungen"
        '
        'rbAufgaben
        '
        Me.rbAufgaben.AutoSize = True
        Me.rbAufgaben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAufgaben.Location = New System.Drawing.Point(16, 76)
        Me.rbAufgaben.Name = "rbAufgaben"
        Me.rbAufgaben.Size = New System.Drawing.Size(70, 17)
        Me.rbAufgaben.TabIndex = 91
        Me.rbAufgaben.Text = "Aufgaben"
        '
        'rbFakturierte
        '
        Me.rbFakturierte.AutoSize = True
        Me.rbFakturierte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbFakturierte.Location = New System.Drawing.Point(16, 56)
        Me.rbFakturierte.Name = "rbFakturierte"
        Me.rbFakturierte.Size = New System.Drawing.Size(173, 17)
        Me.rbFakturierte.TabIndex = 81
        Me.rbFakturierte.Text = "fakturierte Leistungen Rapporte"
        '
        'rbOffene
        '
        Me.rbOffene.AutoSize = True
        Me.rbOffene.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbOffene.Location = New System.Drawing.Point(16, 36)
        Me.rbOffene.Name = "rbOffene"
        Me.rbOffene.Size = New System.Drawing.Size(156, 17)
        Me.rbOffene.TabIndex = 71
        Me.rbOffene.Text = "offene Leistungen Rapporte"
        '
        'rbAlle
        '
        Me.rbAlle.AutoSize = True
        Me.rbAlle.Checked = True
        Me.rbAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAlle.Location = New System.Drawing.Point(16, 16)
        Me.rbAlle.Name = "rbAlle"
        Me.rbAlle.Size = New System.Drawing.Size(142, 17)
        Me.rbAlle.TabIndex = 61
        Me.rbAlle.TabStop = True
        Me.rbAlle.Text = "alle Leistungen Rapporte"
        '
        'rbBudget
        '
        Me.rbBudget.AutoSize = True
        Me.rbBudget.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbBudget.Location = New System.Drawing.Point(16, 96)
        Me.rbBudget.Name = "rbBudget"
        Me.rbBudget.Size = New System.Drawing.Size(58, 17)
        Me.rbBudget.TabIndex = 101
        Me.rbBudget.Text = "Budget"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 211
        Me.Label1.Text = "bis Mitarbeiter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 176)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(96, 20)
        Me.lblKurzz.TabIndex = 210
        Me.lblKurzz.Text = "von Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBis
        '
        Me.lblBis.Location = New System.Drawing.Point(224, 225)
        Me.lblBis.Name = "lblBis"
        Me.lblBis.Size = New System.Drawing.Size(47, 20)
        Me.lblBis.TabIndex = 213
        Me.lblBis.Text = "bis"
        Me.lblBis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZeitbereich
        '
        Me.lblZeitbereich.Location = New System.Drawing.Point(8, 224)
        Me.lblZeitbereich.Name = "lblZeitbereich"
        Me.lblZeitbereich.Size = New System.Drawing.Size(96, 20)
        Me.lblZeitbereich.TabIndex = 212
        Me.lblZeitbereich.Text = "Zeitbereich"
        Me.lblZeitbereich.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbProUebersicht
        '
        Me.cbProUebersicht.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProUebersicht.Location = New System.Drawing.Point(338, 40)
        Me.cbProUebersicht.Name = "cbProUebersicht"
        Me.cbProUebersicht.Size = New System.Drawing.Size(184, 24)
        Me.cbProUebersicht.TabIndex = 10
        Me.cbProUebersicht.Text = "Monatsübersicht Projekte"
        '
        'gbSort
        '
        Me.gbSort.Controls.Add(Me.rbProNr)
        Me.gbSort.Controls.Add(Me.rbPro)
        Me.gbSort.Location = New System.Drawing.Point(338, 96)
        Me.gbSort.Name = "gbSort"
        Me.gbSort.Size = New System.Drawing.Size(184, 72)
        Me.gbSort.TabIndex = 12
        Me.gbSort.TabStop = False
        Me.gbSort.Text = "Sortierung Monatsübersicht"
        '
        'rbProNr
        '
        Me.rbProNr.AutoSize = True
        Me.rbProNr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbProNr.Location = New System.Drawing.Point(16, 39)
        Me.rbProNr.Name = "rbProNr"
        Me.rbProNr.Size = New System.Drawing.Size(94, 17)
        Me.rbProNr.TabIndex = 131
        Me.rbProNr.Text = "Projektnummer"
        '
        'rbPro
        '
        Me.rbPro.AutoSize = True
        Me.rbPro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbPro.Location = New System.Drawing.Point(16, 19)
        Me.rbPro.Name = "rbPro"
        Me.rbPro.Size = New System.Drawing.Size(57, 17)
        Me.rbPro.TabIndex = 121
        Me.rbPro.Text = "Projekt"
        '
        'lblGJahr
        '
        Me.lblGJahr.Location = New System.Drawing.Point(8, 299)
        Me.lblGJahr.Name = "lblGJahr"
        Me.lblGJahr.Size = New System.Drawing.Size(96, 20)
        Me.lblGJahr.TabIndex = 222
        Me.lblGJahr.Text = "Geschäftsjahr"
        Me.lblGJahr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbProUebersichtJahr
        '
        Me.cbProUebersichtJahr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProUebersichtJahr.Location = New System.Drawing.Point(338, 64)
        Me.cbProUebersichtJahr.Name = "cbProUebersichtJahr"
        Me.cbProUebersichtJahr.Size = New System.Drawing.Size(184, 24)
        Me.cbProUebersichtJahr.TabIndex = 11
        Me.cbProUebersichtJahr.Text = "Jahresübersicht Projekte"
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(122, 350)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 8
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 324)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 225
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = CType(3, Infragistics.Win.AutoCompleteMode)
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(122, 325)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(400, 19)
        Me.ComboInstalledPrinters.TabIndex = 7
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(203, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 14
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(122, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbAbteilung.HasMRUList = True
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(122, 275)
        Me.cmbAbteilung.MaxLength = 50
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung.TabIndex = 5
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonMit
        '
        Me.cmbVonMit.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbVonMit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonMit.HasMRUList = True
        Me.cmbVonMit.LimitToList = True
        Me.cmbVonMit.Location = New System.Drawing.Point(122, 177)
        Me.cmbVonMit.MaxLength = 6
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Nullable = False
        Me.cmbVonMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbVonMit.TabIndex = 0
        Me.cmbVonMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisMit
        '
        Me.cmbBisMit.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbBisMit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisMit.HasMRUList = True
        Me.cmbBisMit.LimitToList = True
        Me.cmbBisMit.Location = New System.Drawing.Point(122, 201)
        Me.cmbBisMit.MaxLength = 6
        Me.cmbBisMit.Name = "cmbBisMit"
        Me.cmbBisMit.Nullable = False
        Me.cmbBisMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbBisMit.TabIndex = 1
        Me.cmbBisMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpBisDat.Location = New System.Drawing.Point(277, 225)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = " "c
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 3
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpVonDat.Location = New System.Drawing.Point(122, 225)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = " "c
        Me.dtpVonDat.Size = New System.Drawing.Size(96, 19)
        Me.dtpVonDat.TabIndex = 2
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbGJahr
        '
        Me.cmbGJahr.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbGJahr.HasMRUList = True
        Me.cmbGJahr.LimitToList = True
        Me.cmbGJahr.Location = New System.Drawing.Point(122, 300)
        Me.cmbGJahr.MaxLength = 50
        Me.cmbGJahr.Name = "cmbGJahr"
        Me.cmbGJahr.Nullable = False
        Me.cmbGJahr.Size = New System.Drawing.Size(96, 19)
        Me.cmbGJahr.TabIndex = 6
        Me.cmbGJahr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtRapZusatz.Location = New System.Drawing.Point(122, 250)
        Me.txtRapZusatz.MaxLength = 4
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(45, 19)
        Me.txtRapZusatz.TabIndex = 4
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(8, 249)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(104, 20)
        Me.lblRapZusatz.TabIndex = 227
        Me.lblRapZusatz.Text = "Rapportjahr"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneJahr
        '
        Me.uneJahr.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.uneJahr.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneJahr.Location = New System.Drawing.Point(122, 225)
        Me.uneJahr.MaskInput = "{LOC}nnnn"
        Me.uneJahr.MaxValue = 9999
        Me.uneJahr.MinValue = 0
        Me.uneJahr.Name = "uneJahr"
        Me.uneJahr.NullText = "1"
        Me.uneJahr.PromptChar = " "c
        Me.uneJahr.Size = New System.Drawing.Size(45, 19)
        Me.uneJahr.TabIndex = 2
        Me.uneJahr.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'uneMonat
        '
        Me.uneMonat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.uneMonat.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneMonat.Location = New System.Drawing.Point(277, 225)
        Me.uneMonat.MaskInput = "{LOC}nn"
        Me.uneMonat.MaxValue = 12
        Me.uneMonat.MinValue = 1
        Me.uneMonat.Name = "uneMonat"
        Me.uneMonat.NullText = "1"
        Me.uneMonat.PromptChar = " "c
        Me.uneMonat.Size = New System.Drawing.Size(53, 19)
        Me.uneMonat.TabIndex = 3
        Me.uneMonat.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'frmAusRapArbD
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(560, 394)
        Me.Controls.Add(Me.uneMonat)
        Me.Controls.Add(Me.uneJahr)
        Me.Controls.Add(Me.txtRapZusatz)
        Me.Controls.Add(Me.lblRapZusatz)
        Me.Controls.Add(Me.cmbGJahr)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.cmbBisMit)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.cbProUebersichtJahr)
        Me.Controls.Add(Me.lblGJahr)
        Me.Controls.Add(Me.cbProUebersicht)
        Me.Controls.Add(Me.gbSort)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKurzz)
        Me.Controls.Add(Me.lblBis)
        Me.Controls.Add(Me.lblZeitbereich)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAusRapArbD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Rapporte - Arbeitszeitkontrolle Detail"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbSort.ResumeLayout(False)
        Me.gbSort.PerformLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label8 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rbAufgaben As RadioButton
    Friend WithEvents rbFakturierte As RadioButton
    Friend WithEvents rbOffene As RadioButton
    Friend WithEvents rbAlle As RadioButton
    Friend WithEvents rbBudget As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents lblKurzz As Label
    Friend WithEvents lblBis As Label
    Friend WithEvents lblZeitbereich As Label
    Friend WithEvents cbProUebersicht As CheckBox
    Friend WithEvents rbProNr As RadioButton
    Friend WithEvents rbPro As RadioButton
    Friend WithEvents gbSort As GroupBox
    Friend WithEvents cbProUebersichtJahr As CheckBox
    Friend WithEvents lblGJahr As Label
    Friend WithEvents cbDirekt As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbGJahr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblRapZusatz As Label
    Friend WithEvents uneJahr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat As Infragistics.Win.UltraWinEditors.UltraNumericEditor
End Class
