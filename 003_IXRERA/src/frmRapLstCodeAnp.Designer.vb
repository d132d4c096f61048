<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRapLstCodeAnp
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

    Friend WithEvents lblVon As System.Windows.Forms.Label
    Friend WithEvents lblBis As System.Windows.Forms.Label
    Friend WithEvents lblProNr As System.Windows.Forms.Label
    Friend WithEvents cmbVonProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblPro As System.Windows.Forms.Label
    Friend WithEvents cmbVonPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblMit As System.Windows.Forms.Label
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLstAlt As System.Windows.Forms.Label
    Friend WithEvents cmbLstAlt As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblLstNeu As System.Windows.Forms.Label
    Friend WithEvents cmbLstNeu As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblVon = New System.Windows.Forms.Label()
        Me.lblBis = New System.Windows.Forms.Label()
        Me.lblProNr = New System.Windows.Forms.Label()
        Me.cmbVonProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblPro = New System.Windows.Forms.Label()
        Me.cmbVonPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblMit = New System.Windows.Forms.Label()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblRapZusatz = New System.Windows.Forms.Label()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblLstAlt = New System.Windows.Forms.Label()
        Me.cmbLstAlt = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblLstNeu = New System.Windows.Forms.Label()
        Me.cmbLstNeu = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLstAlt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLstNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblVon
        '
        Me.lblVon.Location = New System.Drawing.Point(130, 10)
        Me.lblVon.Name = "lblVon"
        Me.lblVon.Size = New System.Drawing.Size(200, 20)
        Me.lblVon.Text = "von"
        Me.lblVon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBis
        '
        Me.lblBis.Location = New System.Drawing.Point(340, 10)
        Me.lblBis.Name = "lblBis"
        Me.lblBis.Size = New System.Drawing.Size(200, 20)
        Me.lblBis.Text = "bis"
        Me.lblBis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProNr
        '
        Me.lblProNr.Location = New System.Drawing.Point(10, 35)
        Me.lblProNr.Name = "lblProNr"
        Me.lblProNr.Size = New System.Drawing.Size(115, 20)
        Me.lblProNr.Text = "Projekt-Nr."
        Me.lblProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonProNr
        '
        Me.cmbVonProNr.Location = New System.Drawing.Point(130, 35)
        Me.cmbVonProNr.Name = "cmbVonProNr"
        Me.cmbVonProNr.Size = New System.Drawing.Size(200, 21)
        Me.cmbVonProNr.TabIndex = 0
        '
        'cmbBisProNr
        '
        Me.cmbBisProNr.Location = New System.Drawing.Point(340, 35)
        Me.cmbBisProNr.Name = "cmbBisProNr"
        Me.cmbBisProNr.Size = New System.Drawing.Size(200, 21)
        Me.cmbBisProNr.TabIndex = 1
        '
        'lblPro
        '
        Me.lblPro.Location = New System.Drawing.Point(10, 62)
        Me.lblPro.Name = "lblPro"
        Me.lblPro.Size = New System.Drawing.Size(115, 20)
        Me.lblPro.Text = "Projekt"
        Me.lblPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonPro
        '
        Me.cmbVonPro.Location = New System.Drawing.Point(130, 62)
        Me.cmbVonPro.Name = "cmbVonPro"
        Me.cmbVonPro.Size = New System.Drawing.Size(200, 21)
        Me.cmbVonPro.TabIndex = 2
        '
        'cmbBisPro
        '
        Me.cmbBisPro.Location = New System.Drawing.Point(340, 62)
        Me.cmbBisPro.Name = "cmbBisPro"
        Me.cmbBisPro.Size = New System.Drawing.Size(200, 21)
        Me.cmbBisPro.TabIndex = 3
        '
        'lblMit
        '
        Me.lblMit.Location = New System.Drawing.Point(10, 89)
        Me.lblMit.Name = "lblMit"
        Me.lblMit.Size = New System.Drawing.Size(115, 20)
        Me.lblMit.Text = "Mitarbeiter"
        Me.lblMit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonMit
        '
        Me.cmbVonMit.Location = New System.Drawing.Point(130, 89)
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Size = New System.Drawing.Size(200, 21)
        Me.cmbVonMit.TabIndex = 4
        '
        'cmbBisMit
        '
        Me.cmbBisMit.Location = New System.Drawing.Point(340, 89)
        Me.cmbBisMit.Name = "cmbBisMit"
        Me.cmbBisMit.Size = New System.Drawing.Size(200, 21)
        Me.cmbBisMit.TabIndex = 5
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 116)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(115, 20)
        Me.lblDatum.Text = "Datum"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpVonDat
        '
        Me.dtpVonDat.Location = New System.Drawing.Point(130, 116)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.Size = New System.Drawing.Size(200, 21)
        Me.dtpVonDat.TabIndex = 6
        '
        'dtpBisDat
        '
        Me.dtpBisDat.Location = New System.Drawing.Point(340, 116)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.Size = New System.Drawing.Size(200, 21)
        Me.dtpBisDat.TabIndex = 7
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(10, 143)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(115, 20)
        Me.lblRapZusatz.Text = "Rapportzusatz"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.Location = New System.Drawing.Point(130, 143)
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(200, 21)
        Me.txtRapZusatz.TabIndex = 8
        '
        'lblLstAlt
        '
        Me.lblLstAlt.Location = New System.Drawing.Point(10, 170)
        Me.lblLstAlt.Name = "lblLstAlt"
        Me.lblLstAlt.Size = New System.Drawing.Size(115, 20)
        Me.lblLstAlt.Text = "Alter Leistungscode"
        Me.lblLstAlt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLstAlt
        '
        Me.cmbLstAlt.Location = New System.Drawing.Point(130, 170)
        Me.cmbLstAlt.Name = "cmbLstAlt"
        Me.cmbLstAlt.Size = New System.Drawing.Size(410, 21)
        Me.cmbLstAlt.TabIndex = 9
        '
        'lblLstNeu
        '
        Me.lblLstNeu.Location = New System.Drawing.Point(10, 197)
        Me.lblLstNeu.Name = "lblLstNeu"
        Me.lblLstNeu.Size = New System.Drawing.Size(115, 20)
        Me.lblLstNeu.Text = "Neuer Leistungscode"
        Me.lblLstNeu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbLstNeu
        '
        Me.cmbLstNeu.Location = New System.Drawing.Point(130, 197)
        Me.cmbLstNeu.Name = "cmbLstNeu"
        Me.cmbLstNeu.Size = New System.Drawing.Size(410, 21)
        Me.cmbLstNeu.TabIndex = 10
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnOK.Location = New System.Drawing.Point(340, 235)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnQuit.Location = New System.Drawing.Point(421, 235)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 12
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 271)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(560, 22)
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
        'frmRapLstCodeAnp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 293)
        Me.Controls.Add(Me.lblVon)
        Me.Controls.Add(Me.lblBis)
        Me.Controls.Add(Me.lblProNr)
        Me.Controls.Add(Me.cmbVonProNr)
        Me.Controls.Add(Me.cmbBisProNr)
        Me.Controls.Add(Me.lblPro)
        Me.Controls.Add(Me.cmbVonPro)
        Me.Controls.Add(Me.cmbBisPro)
        Me.Controls.Add(Me.lblMit)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.cmbBisMit)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.lblRapZusatz)
        Me.Controls.Add(Me.txtRapZusatz)
        Me.Controls.Add(Me.lblLstAlt)
        Me.Controls.Add(Me.cmbLstAlt)
        Me.Controls.Add(Me.lblLstNeu)
        Me.Controls.Add(Me.cmbLstNeu)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.StatusStrip1)
        Me.HelpButton = True
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnQuit
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmRapLstCodeAnp"
        Me.Text = "Rapporte - Leistungscode anpassen"
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLstAlt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLstNeu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
