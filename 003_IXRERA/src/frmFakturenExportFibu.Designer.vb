<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFakturenExportFibu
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFakturenExportFibu))
        Me.KnopfSesamFibu = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblBisProjekt = New System.Windows.Forms.Label()
        Me.lblVonProjekt = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSesamMandant = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.KnopfVerz = New System.Windows.Forms.Button()
        Me.cbSaldosatz = New System.Windows.Forms.CheckBox()
        Me.cbTextmitProNr = New System.Windows.Forms.CheckBox()
        Me.cbTextmitFakNr = New System.Windows.Forms.CheckBox()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.KnopfKonti = New Infragistics.Win.Misc.UltraButton()
        Me.txtFibuKontoDebi = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbBisFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtPW = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbArtMWST = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAuswahl = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        CType(Me.txtFibuKontoDebi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KnopfSesamFibu
        '
        Me.KnopfSesamFibu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.KnopfSesamFibu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KnopfSesamFibu.ForeColor = System.Drawing.SystemColors.Control
        Me.KnopfSesamFibu.Image = CType(resources.GetObject("KnopfSesamFibu.Image"), System.Drawing.Image)
        Me.KnopfSesamFibu.Location = New System.Drawing.Point(201, 125)
        Me.KnopfSesamFibu.Name = "KnopfSesamFibu"
        Me.KnopfSesamFibu.Size = New System.Drawing.Size(25, 25)
        Me.KnopfSesamFibu.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.KnopfSesamFibu, "Fibukonto wählen")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 127)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 20)
        Me.Label10.TabIndex = 164
        Me.Label10.Text = "Fibukonto Debitoren"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBisProjekt
        '
        Me.lblBisProjekt.Location = New System.Drawing.Point(258, 72)
        Me.lblBisProjekt.Name = "lblBisProjekt"
        Me.lblBisProjekt.Size = New System.Drawing.Size(456, 20)
        Me.lblBisProjekt.TabIndex = 179
        Me.lblBisProjekt.Text = "Projekt"
        Me.lblBisProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonProjekt
        '
        Me.lblVonProjekt.Location = New System.Drawing.Point(258, 48)
        Me.lblVonProjekt.Name = "lblVonProjekt"
        Me.lblVonProjekt.Size = New System.Drawing.Size(456, 20)
        Me.lblVonProjekt.TabIndex = 178
        Me.lblVonProjekt.Text = "Projekt"
        Me.lblVonProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 20)
        Me.Label4.TabIndex = 177
        Me.Label4.Text = "bis Faktura"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 20)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "von Faktura"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 199)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 20)
        Me.Label1.TabIndex = 180
        Me.Label1.Text = "Sage 50 Mandant"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSesamMandant
        '
        Me.lblSesamMandant.Location = New System.Drawing.Point(135, 199)
        Me.lblSesamMandant.Name = "lblSesamMandant"
        Me.lblSesamMandant.Size = New System.Drawing.Size(576, 20)
        Me.lblSesamMandant.TabIndex = 181
        Me.lblSesamMandant.Text = "c:\Programme\Sesam\Data"
        Me.lblSesamMandant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 231)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.TabIndex = 183
        Me.Label2.Text = "Protokoll"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox1.Location = New System.Drawing.Point(138, 233)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(684, 216)
        Me.RichTextBox1.TabIndex = 11
        Me.RichTextBox1.Text = ""
        '
        'KnopfVerz
        '
        Me.KnopfVerz.Cursor = System.Windows.Forms.Cursors.Hand
        Me.KnopfVerz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.KnopfVerz.ForeColor = System.Drawing.SystemColors.Control
        Me.KnopfVerz.Image = CType(resources.GetObject("KnopfVerz.Image"), System.Drawing.Image)
        Me.KnopfVerz.Location = New System.Drawing.Point(104, 197)
        Me.KnopfVerz.Name = "KnopfVerz"
        Me.KnopfVerz.Size = New System.Drawing.Size(25, 25)
        Me.KnopfVerz.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.KnopfVerz, "Sage 50 Mandant wählen")
        '
        'cbSaldosatz
        '
        Me.cbSaldosatz.AutoSize = True
        Me.cbSaldosatz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSaldosatz.Location = New System.Drawing.Point(138, 154)
        Me.cbSaldosatz.Name = "cbSaldosatz"
        Me.cbSaldosatz.Size = New System.Drawing.Size(126, 17)
        Me.cbSaldosatz.TabIndex = 5
        Me.cbSaldosatz.Text = "Saldosatzabrechnung"
        '
        'cbTextmitProNr
        '
        Me.cbTextmitProNr.AutoSize = True
        Me.cbTextmitProNr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbTextmitProNr.Location = New System.Drawing.Point(467, 154)
        Me.cbTextmitProNr.Name = "cbTextmitProNr"
        Me.cbTextmitProNr.Size = New System.Drawing.Size(168, 17)
        Me.cbTextmitProNr.TabIndex = 7
        Me.cbTextmitProNr.Text = "mit Projekt-Nr. in Buchungstext"
        '
        'cbTextmitFakNr
        '
        Me.cbTextmitFakNr.AutoSize = True
        Me.cbTextmitFakNr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbTextmitFakNr.Location = New System.Drawing.Point(281, 154)
        Me.cbTextmitFakNr.Name = "cbTextmitFakNr"
        Me.cbTextmitFakNr.Size = New System.Drawing.Size(171, 17)
        Me.cbTextmitFakNr.TabIndex = 6
        Me.cbTextmitFakNr.Text = "mit Faktura-Nr. in Buchungstext"
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(219, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(138, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'KnopfKonti
        '
        Me.KnopfKonti.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.KnopfKonti.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.KnopfKonti.Location = New System.Drawing.Point(361, 12)
        Me.KnopfKonti.Name = "KnopfKonti"
        Me.KnopfKonti.Size = New System.Drawing.Size(75, 23)
        Me.KnopfKonti.TabIndex = 22
        Me.KnopfKonti.Text = "&Konti testen"
        Me.KnopfKonti.UseAppStyling = False
        Me.KnopfKonti.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtFibuKontoDebi
        '
        Me.txtFibuKontoDebi.BorderStyle = Infragistics.Win.UIElementBorderStyle.Underline
        Me.txtFibuKontoDebi.Location = New System.Drawing.Point(138, 128)
        Me.txtFibuKontoDebi.MaxLength = 11
        Me.txtFibuKontoDebi.Name = "txtFibuKontoDebi"
        Me.txtFibuKontoDebi.Size = New System.Drawing.Size(57, 19)
        Me.txtFibuKontoDebi.TabIndex = 3
        '
        'cmbBisFakNr
        '
        Me.cmbBisFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisFakNr.HasMRUList = True
        Me.cmbBisFakNr.LimitToList = True
        Me.cmbBisFakNr.Location = New System.Drawing.Point(138, 73)
        Me.cmbBisFakNr.MaxLength = 8
        Me.cmbBisFakNr.Name = "cmbBisFakNr"
        Me.cmbBisFakNr.Nullable = False
        Me.cmbBisFakNr.Size = New System.Drawing.Size(100, 19)
        Me.cmbBisFakNr.TabIndex = 1
        Me.cmbBisFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonFakNr
        '
        Me.cmbVonFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonFakNr.HasMRUList = True
        Me.cmbVonFakNr.LimitToList = True
        Me.cmbVonFakNr.Location = New System.Drawing.Point(138, 49)
        Me.cmbVonFakNr.MaxLength = 8
        Me.cmbVonFakNr.Name = "cmbVonFakNr"
        Me.cmbVonFakNr.Nullable = False
        Me.cmbVonFakNr.Size = New System.Drawing.Size(100, 19)
        Me.cmbVonFakNr.TabIndex = 0
        Me.cmbVonFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtPW
        '
        Me.txtPW.BorderStyle = Infragistics.Win.UIElementBorderStyle.Underline
        Me.txtPW.Location = New System.Drawing.Point(138, 177)
        Me.txtPW.MaxLength = 25
        Me.txtPW.Name = "txtPW"
        Me.txtPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPW.Size = New System.Drawing.Size(80, 19)
        Me.txtPW.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 176)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 20)
        Me.Label11.TabIndex = 202
        Me.Label11.Text = "Passwort"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbArtMWST
        '
        Me.cbArtMWST.AutoSize = True
        Me.cbArtMWST.Checked = True
        Me.cbArtMWST.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbArtMWST.Enabled = False
        Me.cbArtMWST.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbArtMWST.Location = New System.Drawing.Point(656, 154)
        Me.cbArtMWST.Name = "cbArtMWST"
        Me.cbArtMWST.Size = New System.Drawing.Size(137, 17)
        Me.cbArtMWST.TabIndex = 8
        Me.cbArtMWST.Text = "vereinbarte Abrechnung"
        '
        'btnAuswahl
        '
        Me.btnAuswahl.AccessibleDescription = ""
        Me.btnAuswahl.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAuswahl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAuswahl.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAuswahl.Image = CType(resources.GetObject("btnAuswahl.Image"), System.Drawing.Image)
        Me.btnAuswahl.Location = New System.Drawing.Point(138, 98)
        Me.btnAuswahl.Name = "btnAuswahl"
        Me.btnAuswahl.Size = New System.Drawing.Size(25, 25)
        Me.btnAuswahl.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnAuswahl, "Fakturen für Übergabe wählen")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 20)
        Me.Label8.TabIndex = 204
        Me.Label8.Text = "oder Auswahl Fakturen"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmFakturenExportFibu
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(834, 461)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnAuswahl)
        Me.Controls.Add(Me.cbArtMWST)
        Me.Controls.Add(Me.txtPW)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtFibuKontoDebi)
        Me.Controls.Add(Me.cmbBisFakNr)
        Me.Controls.Add(Me.cmbVonFakNr)
        Me.Controls.Add(Me.KnopfKonti)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbTextmitProNr)
        Me.Controls.Add(Me.cbTextmitFakNr)
        Me.Controls.Add(Me.cbSaldosatz)
        Me.Controls.Add(Me.KnopfVerz)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblSesamMandant)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblBisProjekt)
        Me.Controls.Add(Me.lblVonProjekt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.KnopfSesamFibu)
        Me.Controls.Add(Me.Label10)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(850, 500)
        Me.Name = "frmFakturenExportFibu"
        Me.Text = "Sage Finanzbuchhaltung Schnittstelle"
        CType(Me.txtFibuKontoDebi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KnopfSesamFibu As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblBisProjekt As System.Windows.Forms.Label
    Friend WithEvents lblVonProjekt As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSesamMandant As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents KnopfVerz As System.Windows.Forms.Button
    Friend WithEvents cbSaldosatz As System.Windows.Forms.CheckBox
    Friend WithEvents cbTextmitProNr As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents KnopfKonti As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtFibuKontoDebi As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbBisFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtPW As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbArtMWST As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnAuswahl As System.Windows.Forms.Button
    Friend WithEvents cbTextmitFakNr As System.Windows.Forms.CheckBox
End Class
