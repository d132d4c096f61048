<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRapProAnp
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
    Friend WithEvents lblMit As System.Windows.Forms.Label
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblLst As System.Windows.Forms.Label
    Friend WithEvents cmbVonLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblVonProNr As System.Windows.Forms.Label
    Friend WithEvents cmbVonProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblVonPro As System.Windows.Forms.Label
    Friend WithEvents cmbVonPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblNachProNr As System.Windows.Forms.Label
    Friend WithEvents cmbNachProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblNachPro As System.Windows.Forms.Label
    Friend WithEvents cmbNachPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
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
        Me.lblMit = New System.Windows.Forms.Label()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblLst = New System.Windows.Forms.Label()
        Me.cmbVonLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblRapZusatz = New System.Windows.Forms.Label()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblVonProNr = New System.Windows.Forms.Label()
        Me.cmbVonProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblVonPro = New System.Windows.Forms.Label()
        Me.cmbVonPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblNachProNr = New System.Windows.Forms.Label()
        Me.cmbNachProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblNachPro = New System.Windows.Forms.Label()
        Me.cmbNachPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNachProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNachPro, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblMit
        '
        Me.lblMit.Location = New System.Drawing.Point(10, 35)
        Me.lblMit.Name = "lblMit"
        Me.lblMit.Size = New System.Drawing.Size(115, 20)
        Me.lblMit.Text = "Mitarbeiter"
        Me.lblMit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonMit
        '
        Me.cmbVonMit.Location = New System.Drawing.Point(130, 35)
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Size = New System.Drawing.Size(200, 21)
        Me.cmbVonMit.TabIndex = 0
        '
        'cmbBisMit
        '
        Me.cmbBisMit.Location = New System.Drawing.Point(340, 35)
        Me.cmbBisMit.Name = "cmbBisMit"
        Me.cmbBisMit.Size = New System.Drawing.Size(200, 21)
        Me.cmbBisMit.TabIndex = 1
        '
        'lblLst
        '
        Me.lblLst.Location = New System.Drawing.Point(10, 62)
        Me.lblLst.Name = "lblLst"
        Me.lblLst.Size = New System.Drawing.Size(115, 20)
        Me.lblLst.Text = "Leistung"
        Me.lblLst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonLst
        '
        Me.cmbVonLst.Location = New System.Drawing.Point(130, 62)
        Me.cmbVonLst.Name = "cmbVonLst"
        Me.cmbVonLst.Size = New System.Drawing.Size(200, 21)
        Me.cmbVonLst.TabIndex = 2
        '
        'cmbBisLst
        '
        Me.cmbBisLst.Location = New System.Drawing.Point(340, 62)
        Me.cmbBisLst.Name = "cmbBisLst"
        Me.cmbBisLst.Size = New System.Drawing.Size(200, 21)
        Me.cmbBisLst.TabIndex = 3
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 89)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(115, 20)
        Me.lblDatum.Text = "Datum"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpVonDat
        '
        Me.dtpVonDat.Location = New System.Drawing.Point(130, 89)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.Size = New System.Drawing.Size(200, 21)
        Me.dtpVonDat.TabIndex = 4
        '
        'dtpBisDat
        '
        Me.dtpBisDat.Location = New System.Drawing.Point(340, 89)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.Size = New System.Drawing.Size(200, 21)
        Me.dtpBisDat.TabIndex = 5
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(10, 116)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(115, 20)
        Me.lblRapZusatz.Text = "Rapportzusatz"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.Location = New System.Drawing.Point(130, 116)
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(200, 21)
        Me.txtRapZusatz.TabIndex = 6
        '
        'lblVonProNr
        '
        Me.lblVonProNr.Location = New System.Drawing.Point(10, 150)
        Me.lblVonProNr.Name = "lblVonProNr"
        Me.lblVonProNr.Size = New System.Drawing.Size(115, 20)
        Me.lblVonProNr.Text = "von Projekt-Nr."
        Me.lblVonProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonProNr
        '
        Me.cmbVonProNr.Location = New System.Drawing.Point(130, 150)
        Me.cmbVonProNr.Name = "cmbVonProNr"
        Me.cmbVonProNr.Size = New System.Drawing.Size(200, 21)
        Me.cmbVonProNr.TabIndex = 7
        '
        'lblVonPro
        '
        Me.lblVonPro.Location = New System.Drawing.Point(10, 177)
        Me.lblVonPro.Name = "lblVonPro"
        Me.lblVonPro.Size = New System.Drawing.Size(115, 20)
        Me.lblVonPro.Text = "von Projekt"
        Me.lblVonPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonPro
        '
        Me.cmbVonPro.Location = New System.Drawing.Point(130, 177)
        Me.cmbVonPro.Name = "cmbVonPro"
        Me.cmbVonPro.Size = New System.Drawing.Size(410, 21)
        Me.cmbVonPro.TabIndex = 8
        '
        'lblNachProNr
        '
        Me.lblNachProNr.Location = New System.Drawing.Point(10, 211)
        Me.lblNachProNr.Name = "lblNachProNr"
        Me.lblNachProNr.Size = New System.Drawing.Size(115, 20)
        Me.lblNachProNr.Text = "nach Projekt-Nr."
        Me.lblNachProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNachProNr
        '
        Me.cmbNachProNr.Location = New System.Drawing.Point(130, 211)
        Me.cmbNachProNr.Name = "cmbNachProNr"
        Me.cmbNachProNr.Size = New System.Drawing.Size(200, 21)
        Me.cmbNachProNr.TabIndex = 9
        '
        'lblNachPro
        '
        Me.lblNachPro.Location = New System.Drawing.Point(10, 238)
        Me.lblNachPro.Name = "lblNachPro"
        Me.lblNachPro.Size = New System.Drawing.Size(115, 20)
        Me.lblNachPro.Text = "nach Projekt"
        Me.lblNachPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNachPro
        '
        Me.cmbNachPro.Location = New System.Drawing.Point(130, 238)
        Me.cmbNachPro.Name = "cmbNachPro"
        Me.cmbNachPro.Size = New System.Drawing.Size(410, 21)
        Me.cmbNachPro.TabIndex = 10
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnOK.Location = New System.Drawing.Point(340, 276)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnQuit.Location = New System.Drawing.Point(421, 276)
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
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 312)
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
        'frmRapProAnp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 334)
        Me.Controls.Add(Me.lblVon)
        Me.Controls.Add(Me.lblBis)
        Me.Controls.Add(Me.lblMit)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.cmbBisMit)
        Me.Controls.Add(Me.lblLst)
        Me.Controls.Add(Me.cmbVonLst)
        Me.Controls.Add(Me.cmbBisLst)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.lblRapZusatz)
        Me.Controls.Add(Me.txtRapZusatz)
        Me.Controls.Add(Me.lblVonProNr)
        Me.Controls.Add(Me.cmbVonProNr)
        Me.Controls.Add(Me.lblVonPro)
        Me.Controls.Add(Me.cmbVonPro)
        Me.Controls.Add(Me.lblNachProNr)
        Me.Controls.Add(Me.cmbNachProNr)
        Me.Controls.Add(Me.lblNachPro)
        Me.Controls.Add(Me.cmbNachPro)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.StatusStrip1)
        Me.HelpButton = True
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnQuit
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmRapProAnp"
        Me.Text = "Rapporte - Projektdaten verschieben"
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNachProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNachPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
