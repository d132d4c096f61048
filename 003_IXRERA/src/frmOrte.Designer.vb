<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrte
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrte))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.txtSucheOrt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSuchePLZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblOrte = New System.Windows.Forms.Label()
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.lblort2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton()
        Me.txtLVorwahl = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtVorwahl = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLand = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKanton = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtOrt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPLZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblOrt = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLast1 = New System.Windows.Forms.Button()
        Me.btnFirst1 = New System.Windows.Forms.Button()
        Me.btnPrev1 = New System.Windows.Forms.Button()
        Me.btnNext1 = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtSucheOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuchePLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.txtLVorwahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVorwahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKanton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(734, 439)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnDel)
        Me.TabPage1.Controls.Add(Me.btnNeu)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.txtSucheOrt)
        Me.TabPage1.Controls.Add(Me.txtSuchePLZ)
        Me.TabPage1.Controls.Add(Me.lblOrte)
        Me.TabPage1.Controls.Add(Me.btnAlle)
        Me.TabPage1.Controls.Add(Me.lblort2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(726, 413)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Übersicht"
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(641, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDel.Location = New System.Drawing.Point(560, 7)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 5
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu.Location = New System.Drawing.Point(398, 7)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 3
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.Location = New System.Drawing.Point(479, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtSucheOrt
        '
        Me.txtSucheOrt.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtSucheOrt.Location = New System.Drawing.Point(172, 9)
        Me.txtSucheOrt.MaxLength = 40
        Me.txtSucheOrt.Name = "txtSucheOrt"
        Me.txtSucheOrt.Size = New System.Drawing.Size(190, 19)
        Me.txtSucheOrt.TabIndex = 1
        '
        'txtSuchePLZ
        '
        Me.txtSuchePLZ.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtSuchePLZ.Location = New System.Drawing.Point(43, 9)
        Me.txtSuchePLZ.MaxLength = 10
        Me.txtSuchePLZ.Name = "txtSuchePLZ"
        Me.txtSuchePLZ.Size = New System.Drawing.Size(82, 19)
        Me.txtSuchePLZ.TabIndex = 0
        '
        'lblOrte
        '
        Me.lblOrte.Location = New System.Drawing.Point(8, 8)
        Me.lblOrte.Name = "lblOrte"
        Me.lblOrte.Size = New System.Drawing.Size(32, 20)
        Me.lblOrte.TabIndex = 17
        Me.lblOrte.Text = "PLZ"
        Me.lblOrte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(367, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnAlle, "Auswahl löschen")
        '
        'lblort2
        '
        Me.lblort2.Location = New System.Drawing.Point(144, 8)
        Me.lblort2.Name = "lblort2"
        Me.lblort2.Size = New System.Drawing.Size(32, 20)
        Me.lblort2.TabIndex = 15
        Me.lblort2.Text = "Ort"
        Me.lblort2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        Me.TabPage2.Controls.Add(Me.txtLVorwahl)
        Me.TabPage2.Controls.Add(Me.txtVorwahl)
        Me.TabPage2.Controls.Add(Me.txtLand)
        Me.TabPage2.Controls.Add(Me.txtKanton)
        Me.TabPage2.Controls.Add(Me.txtOrt)
        Me.TabPage2.Controls.Add(Me.txtPLZ)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.lblOrt)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.btnLast1)
        Me.TabPage2.Controls.Add(Me.btnFirst1)
        Me.TabPage2.Controls.Add(Me.btnPrev1)
        Me.TabPage2.Controls.Add(Me.btnNext1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(726, 413)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detail"
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose1.Location = New System.Drawing.Point(282, 7)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 8
        Me.btnClose1.Text = "&Schliessen"
        Me.btnClose1.UseAppStyling = False
        Me.btnClose1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete1
        '
        Me.btnDelete1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDelete1.Location = New System.Drawing.Point(201, 7)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 7
        Me.btnDelete1.Text = "&Löschen"
        Me.btnDelete1.UseAppStyling = False
        Me.btnDelete1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu1
        '
        Me.btnNeu1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu1.Location = New System.Drawing.Point(120, 7)
        Me.btnNeu1.Name = "btnNeu1"
        Me.btnNeu1.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu1.TabIndex = 6
        Me.btnNeu1.Text = "&Neu"
        Me.btnNeu1.UseAppStyling = False
        Me.btnNeu1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtLVorwahl
        '
        Me.txtLVorwahl.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtLVorwahl.Location = New System.Drawing.Point(120, 161)
        Me.txtLVorwahl.MaxLength = 8
        Me.txtLVorwahl.Name = "txtLVorwahl"
        Me.txtLVorwahl.Size = New System.Drawing.Size(82, 19)
        Me.txtLVorwahl.TabIndex = 5
        '
        'txtVorwahl
        '
        Me.txtVorwahl.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtVorwahl.Location = New System.Drawing.Point(120, 137)
        Me.txtVorwahl.MaxLength = 8
        Me.txtVorwahl.Name = "txtVorwahl"
        Me.txtVorwahl.Size = New System.Drawing.Size(82, 19)
        Me.txtVorwahl.TabIndex = 4
        '
        'txtLand
        '
        Me.txtLand.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtLand.Location = New System.Drawing.Point(120, 113)
        Me.txtLand.MaxLength = 3
        Me.txtLand.Name = "txtLand"
        Me.txtLand.Size = New System.Drawing.Size(38, 19)
        Me.txtLand.TabIndex = 3
        '
        'txtKanton
        '
        Me.txtKanton.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtKanton.Location = New System.Drawing.Point(120, 89)
        Me.txtKanton.MaxLength = 2
        Me.txtKanton.Name = "txtKanton"
        Me.txtKanton.Size = New System.Drawing.Size(38, 19)
        Me.txtKanton.TabIndex = 2
        '
        'txtOrt
        '
        Me.txtOrt.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtOrt.Location = New System.Drawing.Point(120, 41)
        Me.txtOrt.MaxLength = 40
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(190, 19)
        Me.txtOrt.TabIndex = 0
        '
        'txtPLZ
        '
        Me.txtPLZ.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtPLZ.Location = New System.Drawing.Point(120, 65)
        Me.txtPLZ.MaxLength = 10
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.Size = New System.Drawing.Size(82, 19)
        Me.txtPLZ.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 20)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Landesvorwahl"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 20)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "Vorwahl"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 20)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Land"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Kanton"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOrt
        '
        Me.lblOrt.Location = New System.Drawing.Point(8, 40)
        Me.lblOrt.Name = "lblOrt"
        Me.lblOrt.Size = New System.Drawing.Size(80, 20)
        Me.lblOrt.TabIndex = 55
        Me.lblOrt.Text = "Ort"
        Me.lblOrt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 20)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "PLZ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLast1
        '
        Me.btnLast1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLast1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast1.Image = My.Resources.branevo_siemi_icons_20px_pfeil_ende
        Me.btnLast1.Location = New System.Drawing.Point(82, 4)
        Me.btnLast1.Name = "btnLast1"
        Me.btnLast1.Size = New System.Drawing.Size(25, 25)
        Me.btnLast1.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btnLast1, "letzter Datensatz")
        '
        'btnFirst1
        '
        Me.btnFirst1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFirst1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst1.Image = My.Resources.branevo_siemi_icons_20px_pfeil_anfang
        Me.btnFirst1.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst1.Name = "btnFirst1"
        Me.btnFirst1.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst1.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnFirst1, "erster Datensatz")
        '
        'btnPrev1
        '
        Me.btnPrev1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrev1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev1.Image = My.Resources.branevo_siemi_icons_20px_pfeil_zurueck
        Me.btnPrev1.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev1.Name = "btnPrev1"
        Me.btnPrev1.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev1.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.btnPrev1, "vorheriger Datensatz")
        '
        'btnNext1
        '
        Me.btnNext1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext1.Image = My.Resources.branevo_siemi_icons_20px_pfeil_vor
        Me.btnNext1.Location = New System.Drawing.Point(56, 4)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(25, 25)
        Me.btnNext1.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.btnNext1, "nächster Datensatz")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 442)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(734, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(0, 17)
        '
        'frmOrte
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(734, 464)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(750, 500)
        Me.Name = "frmOrte"
        Me.Text = "Orte bearbeiten"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtSucheOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuchePLZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.txtLVorwahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVorwahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKanton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPLZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnAlle As System.Windows.Forms.Button
    Friend WithEvents btnLast1 As System.Windows.Forms.Button
    Friend WithEvents btnFirst1 As System.Windows.Forms.Button
    Friend WithEvents btnPrev1 As System.Windows.Forms.Button
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblOrt As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblOrte As System.Windows.Forms.Label
    Friend WithEvents lblort2 As System.Windows.Forms.Label
    Friend WithEvents txtSuchePLZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSucheOrt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLVorwahl As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtVorwahl As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLand As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKanton As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtOrt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPLZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
End Class
