<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLaender
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLaender))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblSucheSprache = New System.Windows.Forms.Label()
        Me.cmbSucheSprache = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.txtSucheName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSucheCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSucheCode = New System.Windows.Forms.Label()
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.lblSucheName = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblSprache = New System.Windows.Forms.Label()
        Me.cmbSprache = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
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
        CType(Me.cmbSucheSprache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSucheName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSucheCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.cmbSprache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TabControl1.MinimumSize = New System.Drawing.Size(900, 440)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(900, 440)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblSucheSprache)
        Me.TabPage1.Controls.Add(Me.cmbSucheSprache)
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnDel)
        Me.TabPage1.Controls.Add(Me.btnNeu)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.txtSucheName)
        Me.TabPage1.Controls.Add(Me.txtSucheCode)
        Me.TabPage1.Controls.Add(Me.lblSucheCode)
        Me.TabPage1.Controls.Add(Me.btnAlle)
        Me.TabPage1.Controls.Add(Me.lblSucheName)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(892, 414)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Übersicht"
        '
        'lblSucheSprache
        '
        Me.lblSucheSprache.Location = New System.Drawing.Point(93, 8)
        Me.lblSucheSprache.Name = "lblSucheSprache"
        Me.lblSucheSprache.Size = New System.Drawing.Size(58, 20)
        Me.lblSucheSprache.TabIndex = 65
        Me.lblSucheSprache.Text = "Sprache"
        Me.lblSucheSprache.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSucheSprache
        '
        Me.cmbSucheSprache.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbSucheSprache.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbSucheSprache.LimitToList = True
        Me.cmbSucheSprache.Location = New System.Drawing.Point(152, 9)
        Me.cmbSucheSprache.MaxLength = 30
        Me.cmbSucheSprache.Name = "cmbSucheSprache"
        Me.cmbSucheSprache.Size = New System.Drawing.Size(104, 19)
        Me.cmbSucheSprache.TabIndex = 1
        Me.cmbSucheSprache.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(798, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDel.Location = New System.Drawing.Point(717, 7)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 6
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu.Location = New System.Drawing.Point(555, 7)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 4
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.Location = New System.Drawing.Point(636, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtSucheName
        '
        Me.txtSucheName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheName.Location = New System.Drawing.Point(315, 9)
        Me.txtSucheName.MaxLength = 50
        Me.txtSucheName.Name = "txtSucheName"
        Me.txtSucheName.Size = New System.Drawing.Size(190, 19)
        Me.txtSucheName.TabIndex = 2
        '
        'txtSucheCode
        '
        Me.txtSucheCode.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSucheCode.Location = New System.Drawing.Point(43, 9)
        Me.txtSucheCode.MaxLength = 3
        Me.txtSucheCode.Name = "txtSucheCode"
        Me.txtSucheCode.Size = New System.Drawing.Size(48, 19)
        Me.txtSucheCode.TabIndex = 0
        '
        'lblSucheCode
        '
        Me.lblSucheCode.Location = New System.Drawing.Point(8, 8)
        Me.lblSucheCode.Name = "lblSucheCode"
        Me.lblSucheCode.Size = New System.Drawing.Size(32, 20)
        Me.lblSucheCode.TabIndex = 17
        Me.lblSucheCode.Text = "Code"
        Me.lblSucheCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(511, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnAlle, "Auswahl löschen")
        '
        'lblSucheName
        '
        Me.lblSucheName.Location = New System.Drawing.Point(261, 8)
        Me.lblSucheName.Name = "lblSucheName"
        Me.lblSucheName.Size = New System.Drawing.Size(45, 20)
        Me.lblSucheName.TabIndex = 15
        Me.lblSucheName.Text = "Name"
        Me.lblSucheName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblSprache)
        Me.TabPage2.Controls.Add(Me.cmbSprache)
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        Me.TabPage2.Controls.Add(Me.txtName)
        Me.TabPage2.Controls.Add(Me.txtCode)
        Me.TabPage2.Controls.Add(Me.lblName)
        Me.TabPage2.Controls.Add(Me.lblCode)
        Me.TabPage2.Controls.Add(Me.btnLast1)
        Me.TabPage2.Controls.Add(Me.btnFirst1)
        Me.TabPage2.Controls.Add(Me.btnPrev1)
        Me.TabPage2.Controls.Add(Me.btnNext1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(892, 414)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detail"
        '
        'lblSprache
        '
        Me.lblSprache.Location = New System.Drawing.Point(8, 63)
        Me.lblSprache.Name = "lblSprache"
        Me.lblSprache.Size = New System.Drawing.Size(80, 20)
        Me.lblSprache.TabIndex = 63
        Me.lblSprache.Text = "Sprache"
        Me.lblSprache.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSprache
        '
        Me.cmbSprache.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbSprache.LimitToList = True
        Me.cmbSprache.Location = New System.Drawing.Point(120, 64)
        Me.cmbSprache.MaxLength = 30
        Me.cmbSprache.Name = "cmbSprache"
        Me.cmbSprache.Size = New System.Drawing.Size(104, 19)
        Me.cmbSprache.TabIndex = 1
        Me.cmbSprache.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose1.Location = New System.Drawing.Point(282, 7)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 5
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
        Me.btnDelete1.TabIndex = 4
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
        Me.btnNeu1.TabIndex = 3
        Me.btnNeu1.Text = "&Neu"
        Me.btnNeu1.UseAppStyling = False
        Me.btnNeu1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtName
        '
        Me.txtName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtName.Location = New System.Drawing.Point(120, 89)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(336, 19)
        Me.txtName.TabIndex = 2
        '
        'txtCode
        '
        Me.txtCode.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCode.Location = New System.Drawing.Point(120, 41)
        Me.txtCode.MaxLength = 3
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(38, 19)
        Me.txtCode.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 88)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(104, 20)
        Me.lblName.TabIndex = 57
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(8, 40)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(80, 20)
        Me.lblCode.TabIndex = 55
        Me.lblCode.Text = "Code"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLast1
        '
        Me.btnLast1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLast1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast1.Image = Global.IXRERA.My.Resources.Resources.branevo_siemi_icons_20px_pfeil_ende
        Me.btnLast1.Location = New System.Drawing.Point(82, 4)
        Me.btnLast1.Name = "btnLast1"
        Me.btnLast1.Size = New System.Drawing.Size(25, 25)
        Me.btnLast1.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnLast1, "letzter Datensatz")
        '
        'btnFirst1
        '
        Me.btnFirst1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFirst1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst1.Image = Global.IXRERA.My.Resources.Resources.branevo_siemi_icons_20px_pfeil_anfang
        Me.btnFirst1.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst1.Name = "btnFirst1"
        Me.btnFirst1.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst1.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnFirst1, "erster Datensatz")
        '
        'btnPrev1
        '
        Me.btnPrev1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrev1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev1.Image = Global.IXRERA.My.Resources.Resources.branevo_siemi_icons_20px_pfeil_zurueck
        Me.btnPrev1.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev1.Name = "btnPrev1"
        Me.btnPrev1.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev1.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnPrev1, "vorheriger Datensatz")
        '
        'btnNext1
        '
        Me.btnNext1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext1.Image = Global.IXRERA.My.Resources.Resources.branevo_siemi_icons_20px_pfeil_vor
        Me.btnNext1.Location = New System.Drawing.Point(56, 4)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(25, 25)
        Me.btnNext1.TabIndex = 8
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
        Me.StatusStrip1.Size = New System.Drawing.Size(915, 22)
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
        'frmLaender
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(915, 464)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(930, 500)
        Me.Name = "frmLaender"
        Me.Text = "Länder bearbeiten"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.cmbSucheSprache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSucheName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSucheCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.cmbSprache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblSucheCode As System.Windows.Forms.Label
    Friend WithEvents lblSucheName As System.Windows.Forms.Label
    Friend WithEvents txtSucheCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSucheName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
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
    Friend WithEvents lblSprache As System.Windows.Forms.Label
    Friend WithEvents cmbSprache As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblSucheSprache As System.Windows.Forms.Label
    Friend WithEvents cmbSucheSprache As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
End Class
