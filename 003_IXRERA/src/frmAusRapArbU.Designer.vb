<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusRapArbU
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusRapArbU))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbMonat = New System.Windows.Forms.RadioButton()
        Me.rbSollzeit = New System.Windows.Forms.RadioButton()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbFakturierte = New System.Windows.Forms.RadioButton()
        Me.rbOffene = New System.Windows.Forms.RadioButton()
        Me.rbAlle = New System.Windows.Forms.RadioButton()
        Me.rbBudget = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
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
        Me.lblGJahr = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbMonat)
        Me.GroupBox2.Controls.Add(Me.rbSollzeit)
        Me.GroupBox2.Controls.Add(Me.rbAufgaben)
        Me.GroupBox2.Controls.Add(Me.rbFakturierte)
        Me.GroupBox2.Controls.Add(Me.rbOffene)
        Me.GroupBox2.Controls.Add(Me.rbAlle)
        Me.GroupBox2.Controls.Add(Me.rbBudget)
        Me.GroupBox2.Location = New System.Drawing.Point(112, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 174)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Leistungen"
        '
        'rbMonat
        '
        Me.rbMonat.AutoSize = True
        Me.rbMonat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMonat.Location = New System.Drawing.Point(16, 141)
        Me.rbMonat.Name = "rbMonat"
        Me.rbMonat.Size = New System.Drawing.Size(102, 17)
        Me.rbMonat.TabIndex = 6
        Me.rbMonat.Text = "Monatsübersicht"
        '
        'rbSollzeit
        '
        Me.rbSollzeit.AutoSize = True
        Me.rbSollzeit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSollzeit.Location = New System.Drawing.Point(16, 121)
        Me.rbSollzeit.Name = "rbSollzeit"
        Me.rbSollzeit.Size = New System.Drawing.Size(112, 17)
        Me.rbSollzeit.TabIndex = 5
        Me.rbSollzeit.Text = "Sollzeitenvergleich"
        '
        'rbAufgaben
        '
        Me.rbAufgaben.AutoSize = True
        Me.rbAufgaben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAufgaben.Location = New System.Drawing.Point(16, 81)
        Me.rbAufgaben.Name = "rbAufgaben"
        Me.rbAufgaben.Size = New System.Drawing.Size(70, 17)
        Me.rbAufgaben.TabIndex = 3
        Me.rbAufgaben.Text = "Aufgaben"
        '
        'rbFakturierte
        '
        Me.rbFakturierte.AutoSize = True
        Me.rbFakturierte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbFakturierte.Location = New System.Drawing.Point(16, 61)
        Me.rbFakturierte.Name = "rbFakturierte"
        Me.rbFakturierte.Size = New System.Drawing.Size(173, 17)
        Me.rbFakturierte.TabIndex = 2
        Me.rbFakturierte.Text = "fakturierte Leistungen Rapporte"
        '
        'rbOffene
        '
        Me.rbOffene.AutoSize = True
        Me.rbOffene.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbOffene.Location = New System.Drawing.Point(16, 41)
        Me.rbOffene.Name = "rbOffene"
        Me.rbOffene.Size = New System.Drawing.Size(156, 17)
        Me.rbOffene.TabIndex = 1
        Me.rbOffene.Text = "offene Leistungen Rapporte"
        '
        'rbAlle
        '
        Me.rbAlle.AutoSize = True
        Me.rbAlle.Checked = True
        Me.rbAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAlle.Location = New System.Drawing.Point(16, 21)
        Me.rbAlle.Name = "rbAlle"
        Me.rbAlle.Size = New System.Drawing.Size(142, 17)
        Me.rbAlle.TabIndex = 0
        Me.rbAlle.TabStop = True
        Me.rbAlle.Text = "alle Leistungen Rapporte"
        '
        'rbBudget
        '
        Me.rbBudget.AutoSize = True
        Me.rbBudget.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbBudget.Location = New System.Drawing.Point(16, 101)
        Me.rbBudget.Name = "rbBudget"
        Me.rbBudget.Size = New System.Drawing.Size(58, 17)
        Me.rbBudget.TabIndex = 4
        Me.rbBudget.Text = "Budget"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 259)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 198
        Me.Label1.Text = "bis Mitarbeiter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 234)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(96, 20)
        Me.lblKurzz.TabIndex = 197
        Me.lblKurzz.Text = "von Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(227, 284)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 20)
        Me.Label12.TabIndex = 200
        Me.Label12.Text = "bis"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 284)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 20)
        Me.Label14.TabIndex = 199
        Me.Label14.Text = "Zeitbereich"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 309)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 20)
        Me.Label8.TabIndex = 204
        Me.Label8.Text = "Abteilung"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(112, 385)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 7
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 359)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 207
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(112, 360)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(400, 19)
        Me.ComboInstalledPrinters.TabIndex = 6
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 10
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(112, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung.HasMRUList = True
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(112, 310)
        Me.cmbAbteilung.MaxLength = 50
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung.TabIndex = 4
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonMit
        '
        Me.cmbVonMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonMit.HasMRUList = True
        Me.cmbVonMit.LimitToList = True
        Me.cmbVonMit.Location = New System.Drawing.Point(112, 235)
        Me.cmbVonMit.MaxLength = 6
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Nullable = False
        Me.cmbVonMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbVonMit.TabIndex = 0
        Me.cmbVonMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisMit
        '
        Me.cmbBisMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisMit.HasMRUList = True
        Me.cmbBisMit.LimitToList = True
        Me.cmbBisMit.Location = New System.Drawing.Point(112, 260)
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
        Me.dtpBisDat.Location = New System.Drawing.Point(257, 285)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = " "c
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 3
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpVonDat.Location = New System.Drawing.Point(112, 285)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = " "c
        Me.dtpVonDat.Size = New System.Drawing.Size(96, 19)
        Me.dtpVonDat.TabIndex = 2
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbGJahr
        '
        Me.cmbGJahr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbGJahr.HasMRUList = True
        Me.cmbGJahr.LimitToList = True
        Me.cmbGJahr.Location = New System.Drawing.Point(112, 335)
        Me.cmbGJahr.MaxLength = 50
        Me.cmbGJahr.Name = "cmbGJahr"
        Me.cmbGJahr.Nullable = False
        Me.cmbGJahr.Size = New System.Drawing.Size(96, 19)
        Me.cmbGJahr.TabIndex = 5
        Me.cmbGJahr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblGJahr
        '
        Me.lblGJahr.Location = New System.Drawing.Point(8, 334)
        Me.lblGJahr.Name = "lblGJahr"
        Me.lblGJahr.Size = New System.Drawing.Size(96, 20)
        Me.lblGJahr.TabIndex = 224
        Me.lblGJahr.Text = "Geschäftsjahr"
        Me.lblGJahr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAusRapArbU
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(560, 441)
        Me.Controls.Add(Me.cmbGJahr)
        Me.Controls.Add(Me.lblGJahr)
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
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKurzz)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label14)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAusRapArbU"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Rapporte - Arbeitszeitkontrolle Übersicht"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGJahr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbFakturierte As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffene As System.Windows.Forms.RadioButton
    Friend WithEvents rbAlle As System.Windows.Forms.RadioButton
    Friend WithEvents rbBudget As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbSollzeit As System.Windows.Forms.RadioButton
    Friend WithEvents cmbGJahr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblGJahr As System.Windows.Forms.Label
    Friend WithEvents rbMonat As System.Windows.Forms.RadioButton
End Class
