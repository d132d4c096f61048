<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMWST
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMWST))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton
        Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.txtMWSTCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtBezeichnung = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.uneSatz = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.uneSatz2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.txtInklExkl = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtExportCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtExportCode2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.dtpBisDat2 = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.dtpVonDat2 = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.StatusStrip1.SuspendLayout()
        CType(Me.txtMWSTCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSatz2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInklExkl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExportCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExportCode2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Bezeichnung"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "MWST-Code"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Satz 1"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Inkl. / Exkl. MWST"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 176)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Export Code"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 128)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 20)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "Satz 2"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(352, 104)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 20)
        Me.Label12.TabIndex = 163
        Me.Label12.Text = "bis"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(184, 104)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 20)
        Me.Label14.TabIndex = 162
        Me.Label14.Text = "Zeitbereich"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(352, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 20)
        Me.Label7.TabIndex = 167
        Me.Label7.Text = "bis"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(184, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 20)
        Me.Label8.TabIndex = 166
        Me.Label8.Text = "Zeitbereich"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 200)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 20)
        Me.Label9.TabIndex = 169
        Me.Label9.Text = "Export Code 2"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 12
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpeichern
        '
        Me.btnSpeichern.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnSpeichern.Location = New System.Drawing.Point(112, 12)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 11
        Me.btnSpeichern.Text = "&Speichern"
        Me.btnSpeichern.UseAppStyling = False
        Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 238)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(490, 22)
        Me.StatusStrip1.SizingGrip = False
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
        '
        'txtMWSTCode
        '
        Me.txtMWSTCode.Enabled = False
        Me.txtMWSTCode.Location = New System.Drawing.Point(112, 47)
        Me.txtMWSTCode.MaxLength = 10
        Me.txtMWSTCode.Name = "txtMWSTCode"
        Me.txtMWSTCode.Size = New System.Drawing.Size(56, 21)
        Me.txtMWSTCode.TabIndex = 0
        '
        'txtBezeichnung
        '
        Me.txtBezeichnung.Location = New System.Drawing.Point(112, 79)
        Me.txtBezeichnung.MaxLength = 30
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.Size = New System.Drawing.Size(232, 21)
        Me.txtBezeichnung.TabIndex = 1
        '
        'uneSatz
        '
        Me.uneSatz.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneSatz.Location = New System.Drawing.Point(112, 105)
        Me.uneSatz.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneSatz.Name = "uneSatz"
        Me.uneSatz.NumericType = CType(1, Infragistics.Win.UltraWinEditors.NumericType)
        Me.uneSatz.PromptChar = " "c
        Me.uneSatz.Size = New System.Drawing.Size(64, 19)
        Me.uneSatz.TabIndex = 2
        Me.uneSatz.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'uneSatz2
        '
        Me.uneSatz2.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneSatz2.Location = New System.Drawing.Point(112, 129)
        Me.uneSatz2.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneSatz2.Name = "uneSatz2"
        Me.uneSatz2.NumericType = CType(1, Infragistics.Win.UltraWinEditors.NumericType)
        Me.uneSatz2.PromptChar = " "c
        Me.uneSatz2.Size = New System.Drawing.Size(64, 19)
        Me.uneSatz2.TabIndex = 5
        Me.uneSatz2.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'txtInklExkl
        '
        Me.txtInklExkl.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtInklExkl.Location = New System.Drawing.Point(112, 151)
        Me.txtInklExkl.MaxLength = 1
        Me.txtInklExkl.Name = "txtInklExkl"
        Me.txtInklExkl.Size = New System.Drawing.Size(34, 21)
        Me.txtInklExkl.TabIndex = 8
        '
        'txtExportCode
        '
        Me.txtExportCode.Location = New System.Drawing.Point(112, 175)
        Me.txtExportCode.MaxLength = 50
        Me.txtExportCode.Name = "txtExportCode"
        Me.txtExportCode.Size = New System.Drawing.Size(232, 21)
        Me.txtExportCode.TabIndex = 9
        '
        'txtExportCode2
        '
        Me.txtExportCode2.Location = New System.Drawing.Point(112, 199)
        Me.txtExportCode2.MaxLength = 50
        Me.txtExportCode2.Name = "txtExportCode2"
        Me.txtExportCode2.Size = New System.Drawing.Size(232, 21)
        Me.txtExportCode2.TabIndex = 10
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpVonDat.Location = New System.Drawing.Point(256, 105)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = " "c
        Me.dtpVonDat.Size = New System.Drawing.Size(88, 19)
        Me.dtpVonDat.TabIndex = 3
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpBisDat.Location = New System.Drawing.Point(376, 105)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = " "c
        Me.dtpBisDat.Size = New System.Drawing.Size(88, 19)
        Me.dtpBisDat.TabIndex = 4
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpBisDat2
        '
        Me.dtpBisDat2.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpBisDat2.Location = New System.Drawing.Point(376, 129)
        Me.dtpBisDat2.Name = "dtpBisDat2"
        Me.dtpBisDat2.PromptChar = " "c
        Me.dtpBisDat2.Size = New System.Drawing.Size(88, 19)
        Me.dtpBisDat2.TabIndex = 7
        Me.dtpBisDat2.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat2
        '
        Me.dtpVonDat2.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpVonDat2.Location = New System.Drawing.Point(256, 129)
        Me.dtpVonDat2.Name = "dtpVonDat2"
        Me.dtpVonDat2.PromptChar = " "c
        Me.dtpVonDat2.Size = New System.Drawing.Size(88, 19)
        Me.dtpVonDat2.TabIndex = 6
        Me.dtpVonDat2.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmMWST
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(490, 260)
        Me.Controls.Add(Me.dtpBisDat2)
        Me.Controls.Add(Me.dtpVonDat2)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.txtExportCode2)
        Me.Controls.Add(Me.txtExportCode)
        Me.Controls.Add(Me.txtInklExkl)
        Me.Controls.Add(Me.uneSatz2)
        Me.Controls.Add(Me.uneSatz)
        Me.Controls.Add(Me.txtBezeichnung)
        Me.Controls.Add(Me.txtMWSTCode)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmMWST"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MWST Sätze bearbeiten"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.txtMWSTCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSatz2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInklExkl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExportCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExportCode2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtMWSTCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBezeichnung As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uneSatz As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneSatz2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtInklExkl As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtExportCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpBisDat2 As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat2 As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtExportCode2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
