<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusArbMit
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusArbMit))
        Me.cbGruTotal = New System.Windows.Forms.CheckBox()
        Me.cbFakDat = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbFakturierte = New System.Windows.Forms.RadioButton()
        Me.rbOffene = New System.Windows.Forms.RadioButton()
        Me.rbAlle = New System.Windows.Forms.RadioButton()
        Me.rbBudget = New System.Windows.Forms.RadioButton()
        Me.lblRapZusatz = New System.Windows.Forms.Label()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbGruTotal
        '
        Me.cbGruTotal.AutoSize = True
        Me.cbGruTotal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGruTotal.Location = New System.Drawing.Point(335, 72)
        Me.cbGruTotal.Name = "cbGruTotal"
        Me.cbGruTotal.Size = New System.Drawing.Size(100, 17)
        Me.cbGruTotal.TabIndex = 10
        Me.cbGruTotal.Text = "mit Gruppentotal"
        '
        'cbFakDat
        '
        Me.cbFakDat.AutoSize = True
        Me.cbFakDat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbFakDat.Location = New System.Drawing.Point(335, 48)
        Me.cbFakDat.Name = "cbFakDat"
        Me.cbFakDat.Size = New System.Drawing.Size(120, 17)
        Me.cbFakDat.TabIndex = 9
        Me.cbFakDat.Text = "nach Faktura-Datum"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 198)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 202
        Me.Label1.Text = "bis Mitarbeiter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 173)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(96, 20)
        Me.lblKurzz.TabIndex = 201
        Me.lblKurzz.Text = "von Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 248)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 20)
        Me.Label14.TabIndex = 203
        Me.Label14.Text = "Zeitbereich"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbAufgaben)
        Me.GroupBox2.Controls.Add(Me.rbFakturierte)
        Me.GroupBox2.Controls.Add(Me.rbOffene)
        Me.GroupBox2.Controls.Add(Me.rbAlle)
        Me.GroupBox2.Controls.Add(Me.rbBudget)
        Me.GroupBox2.Location = New System.Drawing.Point(119, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 128)
        Me.GroupBox2.TabIndex = 8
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
        Me.rbAufgaben.TabIndex = 3
        Me.rbAufgaben.Text = "Aufgaben"
        '
        'rbFakturierte
        '
        Me.rbFakturierte.AutoSize = True
        Me.rbFakturierte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbFakturierte.Location = New System.Drawing.Point(16, 56)
        Me.rbFakturierte.Name = "rbFakturierte"
        Me.rbFakturierte.Size = New System.Drawing.Size(173, 17)
        Me.rbFakturierte.TabIndex = 2
        Me.rbFakturierte.Text = "fakturierte Leistungen Rapporte"
        '
        'rbOffene
        '
        Me.rbOffene.AutoSize = True
        Me.rbOffene.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbOffene.Location = New System.Drawing.Point(16, 36)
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
        Me.rbAlle.Location = New System.Drawing.Point(16, 16)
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
        Me.rbBudget.Location = New System.Drawing.Point(16, 96)
        Me.rbBudget.Name = "rbBudget"
        Me.rbBudget.Size = New System.Drawing.Size(58, 17)
        Me.rbBudget.TabIndex = 4
        Me.rbBudget.Text = "Budget"
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(8, 273)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(96, 20)
        Me.lblRapZusatz.TabIndex = 219
        Me.lblRapZusatz.Text = "Rapport Jahr"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(119, 324)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 7
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 298)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 20)
        Me.Label3.TabIndex = 225
        Me.Label3.Text = "Drucker"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(200, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 12
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(119, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpBisDat.Location = New System.Drawing.Point(281, 249)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = " "c
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 4
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpVonDat.Location = New System.Drawing.Point(119, 249)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = " "c
        Me.dtpVonDat.Size = New System.Drawing.Size(96, 19)
        Me.dtpVonDat.TabIndex = 3
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(238, 248)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 20)
        Me.Label12.TabIndex = 230
        Me.Label12.Text = "bis"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonMit
        '
        Me.cmbVonMit.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbVonMit.HasMRUList = True
        Me.cmbVonMit.LimitToList = True
        Me.cmbVonMit.Location = New System.Drawing.Point(119, 174)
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
        Me.cmbBisMit.HasMRUList = True
        Me.cmbBisMit.LimitToList = True
        Me.cmbBisMit.Location = New System.Drawing.Point(119, 199)
        Me.cmbBisMit.MaxLength = 6
        Me.cmbBisMit.Name = "cmbBisMit"
        Me.cmbBisMit.Nullable = False
        Me.cmbBisMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbBisMit.TabIndex = 1
        Me.cmbBisMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtRapZusatz.Location = New System.Drawing.Point(119, 274)
        Me.txtRapZusatz.MaxLength = 2
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(36, 19)
        Me.txtRapZusatz.TabIndex = 5
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = CType(3, Infragistics.Win.AutoCompleteMode)
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(119, 299)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(400, 19)
        Me.ComboInstalledPrinters.TabIndex = 6
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbAbteilung.HasMRUList = True
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(119, 224)
        Me.cmbAbteilung.MaxLength = 50
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung.TabIndex = 2
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 223)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 20)
        Me.Label8.TabIndex = 232
        Me.Label8.Text = "Abteilung Mitarbeiter"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAusArbMit
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(618, 362)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.cmbBisMit)
        Me.Controls.Add(Me.txtRapZusatz)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.lblRapZusatz)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cbGruTotal)
        Me.Controls.Add(Me.cbFakDat)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKurzz)
        Me.Controls.Add(Me.Label14)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAusArbMit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Arbeitsstatistik - Mitarbeiter"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbGruTotal As System.Windows.Forms.CheckBox
    Friend WithEvents cbFakDat As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbFakturierte As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffene As System.Windows.Forms.RadioButton
    Friend WithEvents rbAlle As System.Windows.Forms.RadioButton
    Friend WithEvents rbBudget As System.Windows.Forms.RadioButton
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
