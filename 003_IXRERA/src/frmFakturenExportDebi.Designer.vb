<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFakturenExportDebi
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
    Friend WithEvents lblVonProjekt As System.Windows.Forms.Label
    Friend WithEvents lblBisFakNr As System.Windows.Forms.Label
    Friend WithEvents cmbBisFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblBisProjekt As System.Windows.Forms.Label
    Friend WithEvents lblMandant As System.Windows.Forms.Label
    Friend WithEvents lblSesamMandant As System.Windows.Forms.Label
    Friend WithEvents KnopfVerz As System.Windows.Forms.Button
    Friend WithEvents lblPW As System.Windows.Forms.Label
    Friend WithEvents txtPW As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFibuKontoDebi As System.Windows.Forms.Label
    Friend WithEvents txtFibuKontoDebi As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents KnopfSesamFibu As System.Windows.Forms.Button
    Friend WithEvents cbSaldosatz As System.Windows.Forms.CheckBox
    Friend WithEvents cbTextmitFakNr As System.Windows.Forms.CheckBox
    Friend WithEvents cbTextmitProNr As System.Windows.Forms.CheckBox
    Friend WithEvents KnopfKonti As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblVonFakNr = New System.Windows.Forms.Label()
        Me.cmbVonFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblVonProjekt = New System.Windows.Forms.Label()
        Me.lblBisFakNr = New System.Windows.Forms.Label()
        Me.cmbBisFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblBisProjekt = New System.Windows.Forms.Label()
        Me.lblMandant = New System.Windows.Forms.Label()
        Me.lblSesamMandant = New System.Windows.Forms.Label()
        Me.KnopfVerz = New System.Windows.Forms.Button()
        Me.lblPW = New System.Windows.Forms.Label()
        Me.txtPW = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblFibuKontoDebi = New System.Windows.Forms.Label()
        Me.txtFibuKontoDebi = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.KnopfSesamFibu = New System.Windows.Forms.Button()
        Me.cbSaldosatz = New System.Windows.Forms.CheckBox()
        Me.cbTextmitFakNr = New System.Windows.Forms.CheckBox()
        Me.cbTextmitProNr = New System.Windows.Forms.CheckBox()
        Me.KnopfKonti = New System.Windows.Forms.Button()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFibuKontoDebi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblVonFakNr
        '
        Me.lblVonFakNr.Location = New System.Drawing.Point(10, 12)
        Me.lblVonFakNr.Name = "lblVonFakNr"
        Me.lblVonFakNr.Size = New System.Drawing.Size(130, 20)
        Me.lblVonFakNr.Text = "von Faktura-Nr."
        Me.lblVonFakNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbVonFakNr
        '
        Me.cmbVonFakNr.Location = New System.Drawing.Point(145, 12)
        Me.cmbVonFakNr.Name = "cmbVonFakNr"
        Me.cmbVonFakNr.Size = New System.Drawing.Size(100, 21)
        Me.cmbVonFakNr.TabIndex = 0
        '
        'lblVonProjekt
        '
        Me.lblVonProjekt.Location = New System.Drawing.Point(255, 12)
        Me.lblVonProjekt.Name = "lblVonProjekt"
        Me.lblVonProjekt.Size = New System.Drawing.Size(300, 20)
        Me.lblVonProjekt.Text = ""
        Me.lblVonProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBisFakNr
        '
        Me.lblBisFakNr.Location = New System.Drawing.Point(10, 39)
        Me.lblBisFakNr.Name = "lblBisFakNr"
        Me.lblBisFakNr.Size = New System.Drawing.Size(130, 20)
        Me.lblBisFakNr.Text = "bis Faktura-Nr."
        Me.lblBisFakNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbBisFakNr
        '
        Me.cmbBisFakNr.Location = New System.Drawing.Point(145, 39)
        Me.cmbBisFakNr.Name = "cmbBisFakNr"
        Me.cmbBisFakNr.Size = New System.Drawing.Size(100, 21)
        Me.cmbBisFakNr.TabIndex = 1
        '
        'lblBisProjekt
        '
        Me.lblBisProjekt.Location = New System.Drawing.Point(255, 39)
        Me.lblBisProjekt.Name = "lblBisProjekt"
        Me.lblBisProjekt.Size = New System.Drawing.Size(300, 20)
        Me.lblBisProjekt.Text = ""
        Me.lblBisProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMandant
        '
        Me.lblMandant.Location = New System.Drawing.Point(10, 70)
        Me.lblMandant.Name = "lblMandant"
        Me.lblMandant.Size = New System.Drawing.Size(130, 20)
        Me.lblMandant.Text = "Sage 50 Mandant"
        Me.lblMandant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSesamMandant
        '
        Me.lblSesamMandant.Location = New System.Drawing.Point(145, 70)
        Me.lblSesamMandant.Name = "lblSesamMandant"
        Me.lblSesamMandant.Size = New System.Drawing.Size(330, 20)
        Me.lblSesamMandant.Text = ""
        Me.lblSesamMandant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KnopfVerz
        '
        Me.KnopfVerz.Location = New System.Drawing.Point(480, 68)
        Me.KnopfVerz.Name = "KnopfVerz"
        Me.KnopfVerz.Size = New System.Drawing.Size(100, 23)
        Me.KnopfVerz.TabIndex = 2
        Me.KnopfVerz.Text = "Mandant..."
        '
        'lblPW
        '
        Me.lblPW.Location = New System.Drawing.Point(10, 97)
        Me.lblPW.Name = "lblPW"
        Me.lblPW.Size = New System.Drawing.Size(130, 20)
        Me.lblPW.Text = "Passwort"
        Me.lblPW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPW
        '
        Me.txtPW.Location = New System.Drawing.Point(145, 97)
        Me.txtPW.Name = "txtPW"
        Me.txtPW.Size = New System.Drawing.Size(150, 21)
        Me.txtPW.TabIndex = 3
        Me.txtPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'lblFibuKontoDebi
        '
        Me.lblFibuKontoDebi.Location = New System.Drawing.Point(10, 124)
        Me.lblFibuKontoDebi.Name = "lblFibuKontoDebi"
        Me.lblFibuKontoDebi.Size = New System.Drawing.Size(130, 20)
        Me.lblFibuKontoDebi.Text = "Konto Debitoren"
        Me.lblFibuKontoDebi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFibuKontoDebi
        '
        Me.txtFibuKontoDebi.Location = New System.Drawing.Point(145, 124)
        Me.txtFibuKontoDebi.Name = "txtFibuKontoDebi"
        Me.txtFibuKontoDebi.Size = New System.Drawing.Size(100, 21)
        Me.txtFibuKontoDebi.TabIndex = 4
        '
        'KnopfSesamFibu
        '
        Me.KnopfSesamFibu.Location = New System.Drawing.Point(250, 123)
        Me.KnopfSesamFibu.Name = "KnopfSesamFibu"
        Me.KnopfSesamFibu.Size = New System.Drawing.Size(25, 23)
        Me.KnopfSesamFibu.TabIndex = 5
        Me.KnopfSesamFibu.Text = "..."
        '
        'cbSaldosatz
        '
        Me.cbSaldosatz.Location = New System.Drawing.Point(145, 155)
        Me.cbSaldosatz.Name = "cbSaldosatz"
        Me.cbSaldosatz.Size = New System.Drawing.Size(300, 20)
        Me.cbSaldosatz.TabIndex = 6
        Me.cbSaldosatz.Text = "Saldosteuersatz"
        Me.cbSaldosatz.UseVisualStyleBackColor = True
        '
        'cbTextmitFakNr
        '
        Me.cbTextmitFakNr.Location = New System.Drawing.Point(145, 180)
        Me.cbTextmitFakNr.Name = "cbTextmitFakNr"
        Me.cbTextmitFakNr.Size = New System.Drawing.Size(300, 20)
        Me.cbTextmitFakNr.TabIndex = 7
        Me.cbTextmitFakNr.Text = "Buchungstext mit Faktura-Nr."
        Me.cbTextmitFakNr.UseVisualStyleBackColor = True
        '
        'cbTextmitProNr
        '
        Me.cbTextmitProNr.Location = New System.Drawing.Point(145, 205)
        Me.cbTextmitProNr.Name = "cbTextmitProNr"
        Me.cbTextmitProNr.Size = New System.Drawing.Size(300, 20)
        Me.cbTextmitProNr.TabIndex = 8
        Me.cbTextmitProNr.Text = "Buchungstext mit Projekt-Nr."
        Me.cbTextmitProNr.UseVisualStyleBackColor = True
        '
        'KnopfKonti
        '
        Me.KnopfKonti.Location = New System.Drawing.Point(480, 123)
        Me.KnopfKonti.Name = "KnopfKonti"
        Me.KnopfKonti.Size = New System.Drawing.Size(100, 23)
        Me.KnopfKonti.TabIndex = 9
        Me.KnopfKonti.Text = "Konti prüfen"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(10, 250)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(570, 170)
        Me.RichTextBox1.TabIndex = 10
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.ReadOnly = True
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnOK.Location = New System.Drawing.Point(424, 430)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnClose.Location = New System.Drawing.Point(505, 430)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 463)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(590, 22)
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
        'frmFakturenExportDebi
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(590, 485)
        Me.Controls.Add(Me.lblVonFakNr)
        Me.Controls.Add(Me.cmbVonFakNr)
        Me.Controls.Add(Me.lblVonProjekt)
        Me.Controls.Add(Me.lblBisFakNr)
        Me.Controls.Add(Me.cmbBisFakNr)
        Me.Controls.Add(Me.lblBisProjekt)
        Me.Controls.Add(Me.lblMandant)
        Me.Controls.Add(Me.lblSesamMandant)
        Me.Controls.Add(Me.KnopfVerz)
        Me.Controls.Add(Me.lblPW)
        Me.Controls.Add(Me.txtPW)
        Me.Controls.Add(Me.lblFibuKontoDebi)
        Me.Controls.Add(Me.txtFibuKontoDebi)
        Me.Controls.Add(Me.KnopfSesamFibu)
        Me.Controls.Add(Me.cbSaldosatz)
        Me.Controls.Add(Me.cbTextmitFakNr)
        Me.Controls.Add(Me.cbTextmitProNr)
        Me.Controls.Add(Me.KnopfKonti)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.StatusStrip1)
        Me.HelpButton = True
        Me.Name = "frmFakturenExportDebi"
        Me.Text = "Fakturen - Leistungen in Debi buchen"
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFibuKontoDebi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
