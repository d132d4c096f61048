<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRapporteAuswahlKopieren
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRapporteAuswahlKopieren))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbBudget = New System.Windows.Forms.RadioButton()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbRapport = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.txtVonMit = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbVerschieben = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uneVonRapNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneNachRapNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneJahr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneTage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmbNachMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbVerschieben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneVonRapNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneNachRapNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.cmbNachMit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbBudget)
        Me.GroupBox1.Controls.Add(Me.rbAufgaben)
        Me.GroupBox1.Controls.Add(Me.rbRapport)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 236)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 40)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'rbBudget
        '
        Me.rbBudget.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbBudget.Location = New System.Drawing.Point(184, 10)
        Me.rbBudget.Name = "rbBudget"
        Me.rbBudget.Size = New System.Drawing.Size(72, 24)
        Me.rbBudget.TabIndex = 9
        Me.rbBudget.Text = "Budget"
        '
        'rbAufgaben
        '
        Me.rbAufgaben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAufgaben.Location = New System.Drawing.Point(104, 10)
        Me.rbAufgaben.Name = "rbAufgaben"
        Me.rbAufgaben.Size = New System.Drawing.Size(80, 24)
        Me.rbAufgaben.TabIndex = 8
        Me.rbAufgaben.Text = "Aufgaben"
        '
        'rbRapport
        '
        Me.rbRapport.Checked = True
        Me.rbRapport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbRapport.Location = New System.Drawing.Point(16, 10)
        Me.rbRapport.Name = "rbRapport"
        Me.rbRapport.Size = New System.Drawing.Size(88, 24)
        Me.rbRapport.TabIndex = 7
        Me.rbRapport.TabStop = True
        Me.rbRapport.Text = "Rapporte"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 247)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 20)
        Me.Label2.TabIndex = 136
        Me.Label2.Text = "nach Leistungsart"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 209)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 164
        Me.Label5.Text = "+/- Anzahl Tage"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 24)
        Me.Label4.TabIndex = 163
        Me.Label4.Text = "nach Rapport-Nr."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 162
        Me.Label3.Text = "nach Mitarbeiter"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 20)
        Me.Label6.TabIndex = 161
        Me.Label6.Text = "von Rapport-Nr."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 185)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 20)
        Me.Label7.TabIndex = 160
        Me.Label7.Text = "+/- Anzahl Jahre"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(197, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 12
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnOK.Location = New System.Drawing.Point(112, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtVonMit
        '
        Me.txtVonMit.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtVonMit.Enabled = False
        Me.txtVonMit.Location = New System.Drawing.Point(112, 57)
        Me.txtVonMit.MaxLength = 6
        Me.txtVonMit.Name = "txtVonMit"
        Me.txtVonMit.Size = New System.Drawing.Size(96, 19)
        Me.txtVonMit.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 168
        Me.Label1.Text = "von Mitarbeiter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbVerschieben
        '
        Me.cbVerschieben.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Button3D
        Me.cbVerschieben.Location = New System.Drawing.Point(112, 282)
        Me.cbVerschieben.Name = "cbVerschieben"
        Me.cbVerschieben.Size = New System.Drawing.Size(349, 20)
        Me.cbVerschieben.TabIndex = 10
        Me.cbVerschieben.Text = "Leistungen verschieben (ursprüngliche Leistungen löschen)"
        Me.cbVerschieben.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneVonRapNr
        '
        Me.uneVonRapNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneVonRapNr.Location = New System.Drawing.Point(112, 110)
        Me.uneVonRapNr.MaskInput = "{LOC}nnnnnnnn"
        Me.uneVonRapNr.Name = "uneVonRapNr"
        Me.uneVonRapNr.NullText = "0"
        Me.uneVonRapNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneVonRapNr.Size = New System.Drawing.Size(75, 19)
        Me.uneVonRapNr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.uneVonRapNr.TabIndex = 2
        Me.uneVonRapNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneNachRapNr
        '
        Me.uneNachRapNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneNachRapNr.Location = New System.Drawing.Point(112, 138)
        Me.uneNachRapNr.MaskInput = "{LOC}nnnnnnnn"
        Me.uneNachRapNr.Name = "uneNachRapNr"
        Me.uneNachRapNr.NullText = "0"
        Me.uneNachRapNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneNachRapNr.Size = New System.Drawing.Size(75, 19)
        Me.uneNachRapNr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.uneNachRapNr.TabIndex = 3
        Me.uneNachRapNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneJahr
        '
        Me.uneJahr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneJahr.Location = New System.Drawing.Point(112, 186)
        Me.uneJahr.MaskInput = "{LOC}-nn,nnn,nnn"
        Me.uneJahr.Name = "uneJahr"
        Me.uneJahr.NullText = "0"
        Me.uneJahr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneJahr.Size = New System.Drawing.Size(59, 19)
        Me.uneJahr.TabIndex = 4
        Me.uneJahr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneTage
        '
        Me.uneTage.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneTage.Location = New System.Drawing.Point(112, 211)
        Me.uneTage.MaskInput = "{LOC}-nn,nnn,nnn"
        Me.uneTage.Name = "uneTage"
        Me.uneTage.NullText = "0"
        Me.uneTage.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneTage.Size = New System.Drawing.Size(59, 19)
        Me.uneTage.TabIndex = 5
        Me.uneTage.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 342)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(662, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 281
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
        'cmbNachMit
        '
        Me.cmbNachMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbNachMit.HasMRUList = True
        Me.cmbNachMit.Location = New System.Drawing.Point(112, 83)
        Me.cmbNachMit.MaxLength = 6
        Me.cmbNachMit.Name = "cmbNachMit"
        Me.cmbNachMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbNachMit.TabIndex = 1
        Me.cmbNachMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmRapporteAuswahlKopieren
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(662, 364)
        Me.Controls.Add(Me.cmbNachMit)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.uneTage)
        Me.Controls.Add(Me.uneJahr)
        Me.Controls.Add(Me.uneNachRapNr)
        Me.Controls.Add(Me.uneVonRapNr)
        Me.Controls.Add(Me.cbVerschieben)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtVonMit)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRapporteAuswahlKopieren"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rapporte Übersicht - Auswahl kopieren"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.txtVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbVerschieben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneVonRapNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneNachRapNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.cmbNachMit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtVonMit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbVerschieben As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uneVonRapNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneNachRapNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneJahr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneTage As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmbNachMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents rbBudget As System.Windows.Forms.RadioButton
    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbRapport As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
