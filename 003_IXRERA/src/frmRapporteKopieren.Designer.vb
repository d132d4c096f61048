<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRapporteKopieren
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRapporteKopieren))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbVonBudget = New System.Windows.Forms.RadioButton()
        Me.rbVonAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbVonRapport = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbNachBudget = New System.Windows.Forms.RadioButton()
        Me.rbNachAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbNachRapport = New System.Windows.Forms.RadioButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbNachMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneVonRapNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneNachRapNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneJahr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneTage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cbRapVonDel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNachMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneVonRapNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneNachRapNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbRapVonDel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 20)
        Me.Label2.TabIndex = 145
        Me.Label2.Text = "von Rapportart"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbVonBudget)
        Me.GroupBox1.Controls.Add(Me.rbVonAufgaben)
        Me.GroupBox1.Controls.Add(Me.rbVonRapport)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 200)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 40)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'rbVonBudget
        '
        Me.rbVonBudget.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbVonBudget.Location = New System.Drawing.Point(184, 11)
        Me.rbVonBudget.Name = "rbVonBudget"
        Me.rbVonBudget.Size = New System.Drawing.Size(72, 24)
        Me.rbVonBudget.TabIndex = 9
        Me.rbVonBudget.Text = "Budget"
        '
        'rbVonAufgaben
        '
        Me.rbVonAufgaben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbVonAufgaben.Location = New System.Drawing.Point(104, 11)
        Me.rbVonAufgaben.Name = "rbVonAufgaben"
        Me.rbVonAufgaben.Size = New System.Drawing.Size(80, 24)
        Me.rbVonAufgaben.TabIndex = 8
        Me.rbVonAufgaben.Text = "Aufgaben"
        '
        'rbVonRapport
        '
        Me.rbVonRapport.Checked = True
        Me.rbVonRapport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbVonRapport.Location = New System.Drawing.Point(16, 11)
        Me.rbVonRapport.Name = "rbVonRapport"
        Me.rbVonRapport.Size = New System.Drawing.Size(88, 24)
        Me.rbVonRapport.TabIndex = 7
        Me.rbVonRapport.TabStop = True
        Me.rbVonRapport.Text = "Rapporte"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 20)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "von Rapport-Nr."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(8, 138)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(72, 20)
        Me.lblDatum.TabIndex = 140
        Me.lblDatum.Text = "neues Jahr"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 149
        Me.Label3.Text = "nach Mitarbeiter"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 40)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(96, 20)
        Me.lblKurzz.TabIndex = 148
        Me.lblKurzz.Text = "von Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 24)
        Me.Label4.TabIndex = 150
        Me.Label4.Text = "nach Rapport-Nr."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 20)
        Me.Label5.TabIndex = 154
        Me.Label5.Text = "Anzahl Tage"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 264)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 20)
        Me.Label6.TabIndex = 155
        Me.Label6.Text = "nach Rapportart"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbNachBudget)
        Me.GroupBox2.Controls.Add(Me.rbNachAufgaben)
        Me.GroupBox2.Controls.Add(Me.rbNachRapport)
        Me.GroupBox2.Location = New System.Drawing.Point(112, 248)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(264, 40)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        '
        'rbNachBudget
        '
        Me.rbNachBudget.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbNachBudget.Location = New System.Drawing.Point(184, 11)
        Me.rbNachBudget.Name = "rbNachBudget"
        Me.rbNachBudget.Size = New System.Drawing.Size(72, 24)
        Me.rbNachBudget.TabIndex = 13
        Me.rbNachBudget.Text = "Budget"
        '
        'rbNachAufgaben
        '
        Me.rbNachAufgaben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbNachAufgaben.Location = New System.Drawing.Point(104, 11)
        Me.rbNachAufgaben.Name = "rbNachAufgaben"
        Me.rbNachAufgaben.Size = New System.Drawing.Size(80, 24)
        Me.rbNachAufgaben.TabIndex = 12
        Me.rbNachAufgaben.Text = "Aufgaben"
        '
        'rbNachRapport
        '
        Me.rbNachRapport.Checked = True
        Me.rbNachRapport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbNachRapport.Location = New System.Drawing.Point(16, 11)
        Me.rbNachRapport.Name = "rbNachRapport"
        Me.rbNachRapport.Size = New System.Drawing.Size(88, 24)
        Me.rbNachRapport.TabIndex = 11
        Me.rbNachRapport.TabStop = True
        Me.rbNachRapport.Text = "Rapporte"
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 10)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 15
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(112, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbVonMit
        '
        Me.cmbVonMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonMit.HasMRUList = True
        Me.cmbVonMit.LimitToList = True
        Me.cmbVonMit.Location = New System.Drawing.Point(112, 41)
        Me.cmbVonMit.MaxLength = 6
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Size = New System.Drawing.Size(109, 19)
        Me.cmbVonMit.TabIndex = 0
        Me.cmbVonMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbNachMit
        '
        Me.cmbNachMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbNachMit.HasMRUList = True
        Me.cmbNachMit.LimitToList = True
        Me.cmbNachMit.Location = New System.Drawing.Point(112, 65)
        Me.cmbNachMit.MaxLength = 6
        Me.cmbNachMit.Name = "cmbNachMit"
        Me.cmbNachMit.Size = New System.Drawing.Size(109, 19)
        Me.cmbNachMit.TabIndex = 1
        Me.cmbNachMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneVonRapNr
        '
        Me.uneVonRapNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.uneVonRapNr.Location = New System.Drawing.Point(112, 90)
        Me.uneVonRapNr.MaskInput = "{LOC}nnnnnnnn"
        Me.uneVonRapNr.Name = "uneVonRapNr"
        Me.uneVonRapNr.NullText = "0"
        Me.uneVonRapNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneVonRapNr.Size = New System.Drawing.Size(80, 19)
        Me.uneVonRapNr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.uneVonRapNr.TabIndex = 2
        Me.uneVonRapNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneNachRapNr
        '
        Me.uneNachRapNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.uneNachRapNr.Location = New System.Drawing.Point(112, 114)
        Me.uneNachRapNr.MaskInput = "{LOC}nnnnnnnn"
        Me.uneNachRapNr.Name = "uneNachRapNr"
        Me.uneNachRapNr.NullText = "0"
        Me.uneNachRapNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneNachRapNr.Size = New System.Drawing.Size(80, 19)
        Me.uneNachRapNr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.uneNachRapNr.TabIndex = 3
        Me.uneNachRapNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneJahr
        '
        Me.uneJahr.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.uneJahr.Location = New System.Drawing.Point(112, 139)
        Me.uneJahr.MaskInput = "{LOC}nnnn"
        Me.uneJahr.Name = "uneJahr"
        Me.uneJahr.NullText = "0"
        Me.uneJahr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneJahr.Size = New System.Drawing.Size(80, 19)
        Me.uneJahr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.uneJahr.TabIndex = 4
        Me.uneJahr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneTage
        '
        Me.uneTage.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.uneTage.Location = New System.Drawing.Point(112, 164)
        Me.uneTage.MaskInput = "{LOC}-nnn"
        Me.uneTage.Name = "uneTage"
        Me.uneTage.NullText = "0"
        Me.uneTage.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneTage.Size = New System.Drawing.Size(57, 19)
        Me.uneTage.TabIndex = 5
        Me.uneTage.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'cbRapVonDel
        '
        Me.cbRapVonDel.Location = New System.Drawing.Point(112, 294)
        Me.cbRapVonDel.Name = "cbRapVonDel"
        Me.cbRapVonDel.Size = New System.Drawing.Size(442, 20)
        Me.cbRapVonDel.TabIndex = 14
        Me.cbRapVonDel.Text = "Leistungen verschieben, wenn nicht fakturiert (in aktuellem Rapport löschen)"
        Me.cbRapVonDel.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmRapporteKopieren
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(575, 333)
        Me.Controls.Add(Me.cbRapVonDel)
        Me.Controls.Add(Me.uneTage)
        Me.Controls.Add(Me.uneJahr)
        Me.Controls.Add(Me.uneNachRapNr)
        Me.Controls.Add(Me.uneVonRapNr)
        Me.Controls.Add(Me.cmbNachMit)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblKurzz)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDatum)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRapporteKopieren"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rapporte kopieren"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNachMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneVonRapNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneNachRapNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbRapVonDel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbVonBudget As System.Windows.Forms.RadioButton
    Friend WithEvents rbVonAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbVonRapport As System.Windows.Forms.RadioButton
    Friend WithEvents rbNachBudget As System.Windows.Forms.RadioButton
    Friend WithEvents rbNachAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbNachRapport As System.Windows.Forms.RadioButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbNachMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneVonRapNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneNachRapNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneJahr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneTage As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cbRapVonDel As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
End Class
