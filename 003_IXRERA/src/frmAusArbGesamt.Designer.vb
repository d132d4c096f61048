<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusArbGesamt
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

    Friend WithEvents lblVonDat As System.Windows.Forms.Label
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblBisDat As System.Windows.Forms.Label
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cbFakDat As System.Windows.Forms.CheckBox
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAlle As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffene As System.Windows.Forms.RadioButton
    Friend WithEvents rbFakturierte As System.Windows.Forms.RadioButton
    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbBudget As System.Windows.Forms.RadioButton
    Friend WithEvents cbGruTotal As System.Windows.Forms.CheckBox
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblVonDat = New System.Windows.Forms.Label()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblBisDat = New System.Windows.Forms.Label()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cbFakDat = New System.Windows.Forms.CheckBox()
        Me.lblRapZusatz = New System.Windows.Forms.Label()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbAlle = New System.Windows.Forms.RadioButton()
        Me.rbOffene = New System.Windows.Forms.RadioButton()
        Me.rbFakturierte = New System.Windows.Forms.RadioButton()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbBudget = New System.Windows.Forms.RadioButton()
        Me.cbGruTotal = New System.Windows.Forms.CheckBox()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblVonDat
        '
        Me.lblVonDat.Location = New System.Drawing.Point(10, 12)
        Me.lblVonDat.Name = "lblVonDat"
        Me.lblVonDat.Size = New System.Drawing.Size(110, 20)
        Me.lblVonDat.Text = "von Datum"
        Me.lblVonDat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpVonDat
        '
        Me.dtpVonDat.Location = New System.Drawing.Point(125, 12)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.Size = New System.Drawing.Size(120, 21)
        Me.dtpVonDat.TabIndex = 0
        '
        'lblBisDat
        '
        Me.lblBisDat.Location = New System.Drawing.Point(10, 39)
        Me.lblBisDat.Name = "lblBisDat"
        Me.lblBisDat.Size = New System.Drawing.Size(110, 20)
        Me.lblBisDat.Text = "bis Datum"
        Me.lblBisDat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpBisDat
        '
        Me.dtpBisDat.Location = New System.Drawing.Point(125, 39)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.Size = New System.Drawing.Size(120, 21)
        Me.dtpBisDat.TabIndex = 1
        '
        'cbFakDat
        '
        Me.cbFakDat.Location = New System.Drawing.Point(260, 12)
        Me.cbFakDat.Name = "cbFakDat"
        Me.cbFakDat.Size = New System.Drawing.Size(160, 20)
        Me.cbFakDat.TabIndex = 2
        Me.cbFakDat.Text = "Zeitbereich nach Fakturadatum"
        Me.cbFakDat.UseVisualStyleBackColor = True
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(10, 66)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(110, 20)
        Me.lblRapZusatz.Text = "Rapportzusatz"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.Location = New System.Drawing.Point(125, 66)
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(120, 21)
        Me.txtRapZusatz.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(10, 95)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(406, 75)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.Text = "Leistungen"
        '
        'rbAlle
        '
        Me.rbAlle.Location = New System.Drawing.Point(10, 20)
        Me.rbAlle.Name = "rbAlle"
        Me.rbAlle.Size = New System.Drawing.Size(120, 20)
        Me.rbAlle.TabIndex = 5
        Me.rbAlle.Text = "alle"
        Me.rbAlle.UseVisualStyleBackColor = True
        Me.rbAlle.Checked = True
        Me.GroupBox1.Controls.Add(Me.rbAlle)
        '
        'rbOffene
        '
        Me.rbOffene.Location = New System.Drawing.Point(140, 20)
        Me.rbOffene.Name = "rbOffene"
        Me.rbOffene.Size = New System.Drawing.Size(120, 20)
        Me.rbOffene.TabIndex = 6
        Me.rbOffene.Text = "offene"
        Me.rbOffene.UseVisualStyleBackColor = True
        Me.GroupBox1.Controls.Add(Me.rbOffene)
        '
        'rbFakturierte
        '
        Me.rbFakturierte.Location = New System.Drawing.Point(270, 20)
        Me.rbFakturierte.Name = "rbFakturierte"
        Me.rbFakturierte.Size = New System.Drawing.Size(120, 20)
        Me.rbFakturierte.TabIndex = 7
        Me.rbFakturierte.Text = "fakturierte"
        Me.rbFakturierte.UseVisualStyleBackColor = True
        Me.GroupBox1.Controls.Add(Me.rbFakturierte)
        '
        'rbAufgaben
        '
        Me.rbAufgaben.Location = New System.Drawing.Point(10, 45)
        Me.rbAufgaben.Name = "rbAufgaben"
        Me.rbAufgaben.Size = New System.Drawing.Size(120, 20)
        Me.rbAufgaben.TabIndex = 8
        Me.rbAufgaben.Text = "Aufgaben"
        Me.rbAufgaben.UseVisualStyleBackColor = True
        Me.GroupBox1.Controls.Add(Me.rbAufgaben)
        '
        'rbBudget
        '
        Me.rbBudget.Location = New System.Drawing.Point(140, 45)
        Me.rbBudget.Name = "rbBudget"
        Me.rbBudget.Size = New System.Drawing.Size(120, 20)
        Me.rbBudget.TabIndex = 9
        Me.rbBudget.Text = "Budget"
        Me.rbBudget.UseVisualStyleBackColor = True
        Me.GroupBox1.Controls.Add(Me.rbBudget)
        '
        'cbGruTotal
        '
        Me.cbGruTotal.Location = New System.Drawing.Point(10, 178)
        Me.cbGruTotal.Name = "cbGruTotal"
        Me.cbGruTotal.Size = New System.Drawing.Size(300, 20)
        Me.cbGruTotal.TabIndex = 10
        Me.cbGruTotal.Text = "mit Gruppentotal"
        Me.cbGruTotal.UseVisualStyleBackColor = True
        '
        'cbDirekt
        '
        Me.cbDirekt.Location = New System.Drawing.Point(10, 210)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(200, 20)
        Me.cbDirekt.TabIndex = 11
        Me.cbDirekt.Text = "direkt auf Drucker"
        Me.cbDirekt.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnOK.Location = New System.Drawing.Point(260, 210)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnQuit.Location = New System.Drawing.Point(341, 210)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 13
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 243)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(430, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 17)
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(250, 17)
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 17)
        '
        'frmAusArbGesamt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(430, 265)
        Me.Controls.Add(Me.lblVonDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.lblBisDat)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.cbFakDat)
        Me.Controls.Add(Me.lblRapZusatz)
        Me.Controls.Add(Me.txtRapZusatz)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cbGruTotal)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.StatusStrip1)
        Me.HelpButton = True
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnQuit
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmAusArbGesamt"
        Me.Text = "Auswertungen - Arbeitsstatistik Gesamt"
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
