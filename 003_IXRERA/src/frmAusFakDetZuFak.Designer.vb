<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusFakDetZuFak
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

    Friend WithEvents lblVonFakNr As System.Windows.Forms.Label
    Friend WithEvents cmbVonFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblBisFakNr As System.Windows.Forms.Label
    Friend WithEvents cmbBisFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblProjekteCode As System.Windows.Forms.Label
    Friend WithEvents cmbProjekteCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cbMitarbeiter As System.Windows.Forms.CheckBox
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
        Me.lblVonFakNr = New System.Windows.Forms.Label()
        Me.cmbVonFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblBisFakNr = New System.Windows.Forms.Label()
        Me.cmbBisFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblProjekteCode = New System.Windows.Forms.Label()
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbMitarbeiter = New System.Windows.Forms.CheckBox()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblVonFakNr
        '
        Me.lblVonFakNr.Location = New System.Drawing.Point(10, 12)
        Me.lblVonFakNr.Name = "lblVonFakNr"
        Me.lblVonFakNr.Size = New System.Drawing.Size(110, 20)
        Me.lblVonFakNr.Text = "von Faktura-Nr."
        Me.lblVonFakNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonFakNr
        '
        Me.cmbVonFakNr.Location = New System.Drawing.Point(125, 12)
        Me.cmbVonFakNr.Name = "cmbVonFakNr"
        Me.cmbVonFakNr.Size = New System.Drawing.Size(120, 21)
        Me.cmbVonFakNr.TabIndex = 0
        '
        'lblBisFakNr
        '
        Me.lblBisFakNr.Location = New System.Drawing.Point(10, 39)
        Me.lblBisFakNr.Name = "lblBisFakNr"
        Me.lblBisFakNr.Size = New System.Drawing.Size(110, 20)
        Me.lblBisFakNr.Text = "bis Faktura-Nr."
        Me.lblBisFakNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbBisFakNr
        '
        Me.cmbBisFakNr.Location = New System.Drawing.Point(125, 39)
        Me.cmbBisFakNr.Name = "cmbBisFakNr"
        Me.cmbBisFakNr.Size = New System.Drawing.Size(120, 21)
        Me.cmbBisFakNr.TabIndex = 1
        '
        'lblProjekteCode
        '
        Me.lblProjekteCode.Location = New System.Drawing.Point(10, 66)
        Me.lblProjekteCode.Name = "lblProjekteCode"
        Me.lblProjekteCode.Size = New System.Drawing.Size(110, 20)
        Me.lblProjekteCode.Text = "Projekt"
        Me.lblProjekteCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbProjekteCode
        '
        Me.cmbProjekteCode.Location = New System.Drawing.Point(125, 66)
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.Size = New System.Drawing.Size(290, 21)
        Me.cmbProjekteCode.TabIndex = 2
        '
        'cbMitarbeiter
        '
        Me.cbMitarbeiter.Location = New System.Drawing.Point(10, 95)
        Me.cbMitarbeiter.Name = "cbMitarbeiter"
        Me.cbMitarbeiter.Size = New System.Drawing.Size(300, 20)
        Me.cbMitarbeiter.TabIndex = 3
        Me.cbMitarbeiter.Text = "nach Mitarbeiter gruppieren"
        Me.cbMitarbeiter.UseVisualStyleBackColor = True
        '
        'cbDirekt
        '
        Me.cbDirekt.Location = New System.Drawing.Point(10, 130)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(200, 20)
        Me.cbDirekt.TabIndex = 4
        Me.cbDirekt.Text = "direkt auf Drucker"
        Me.cbDirekt.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnOK.Location = New System.Drawing.Point(260, 130)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnQuit.Location = New System.Drawing.Point(341, 130)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 6
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 163)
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
        'frmAusFakDetZuFak
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(430, 185)
        Me.Controls.Add(Me.lblVonFakNr)
        Me.Controls.Add(Me.cmbVonFakNr)
        Me.Controls.Add(Me.lblBisFakNr)
        Me.Controls.Add(Me.cmbBisFakNr)
        Me.Controls.Add(Me.lblProjekteCode)
        Me.Controls.Add(Me.cmbProjekteCode)
        Me.Controls.Add(Me.cbMitarbeiter)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.StatusStrip1)
        Me.HelpButton = True
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnQuit
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmAusFakDetZuFak"
        Me.Text = "Auswertungen - Detail zur Faktura"
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
