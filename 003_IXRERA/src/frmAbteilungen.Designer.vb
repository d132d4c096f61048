<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbteilungen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbteilungen))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.txtSucheAbteilungName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.lblAbteilungen = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton()
        Me.txtKommentar = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAbteilungName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLast1 = New System.Windows.Forms.Button()
        Me.btnFirst1 = New System.Windows.Forms.Button()
        Me.btnPrev1 = New System.Windows.Forms.Button()
        Me.btnNext1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtSucheAbteilungName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.txtKommentar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAbteilungName, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TabControl1.Size = New System.Drawing.Size(584, 239)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnDel)
        Me.TabPage1.Controls.Add(Me.btnNeu)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.txtSucheAbteilungName)
        Me.TabPage1.Controls.Add(Me.btnAlle)
        Me.TabPage1.Controls.Add(Me.lblAbteilungen)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(576, 213)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Übersicht"
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(457, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnDel.Location = New System.Drawing.Point(376, 7)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 4
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnNeu.Location = New System.Drawing.Point(214, 7)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 2
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnOK.Location = New System.Drawing.Point(295, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtSucheAbteilungName
        '
        Me.txtSucheAbteilungName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheAbteilungName.Location = New System.Drawing.Point(72, 9)
        Me.txtSucheAbteilungName.MaxLength = 14
        Me.txtSucheAbteilungName.Name = "txtSucheAbteilungName"
        Me.txtSucheAbteilungName.Size = New System.Drawing.Size(106, 19)
        Me.txtSucheAbteilungName.TabIndex = 0
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(184, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAlle, "Auswahl löschen")
        '
        'lblAbteilungen
        '
        Me.lblAbteilungen.Location = New System.Drawing.Point(8, 8)
        Me.lblAbteilungen.Name = "lblAbteilungen"
        Me.lblAbteilungen.Size = New System.Drawing.Size(72, 20)
        Me.lblAbteilungen.TabIndex = 15
        Me.lblAbteilungen.Text = "Abteilung"
        Me.lblAbteilungen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        Me.TabPage2.Controls.Add(Me.txtKommentar)
        Me.TabPage2.Controls.Add(Me.txtAbteilungName)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.btnLast1)
        Me.TabPage2.Controls.Add(Me.btnFirst1)
        Me.TabPage2.Controls.Add(Me.btnPrev1)
        Me.TabPage2.Controls.Add(Me.btnNext1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(576, 213)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detail"
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnClose1.Location = New System.Drawing.Point(274, 7)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 4
        Me.btnClose1.Text = "&Schliessen"
        Me.btnClose1.UseAppStyling = False
        Me.btnClose1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete1
        '
        Me.btnDelete1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnDelete1.Location = New System.Drawing.Point(193, 7)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 3
        Me.btnDelete1.Text = "&Löschen"
        Me.btnDelete1.UseAppStyling = False
        Me.btnDelete1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu1
        '
        Me.btnNeu1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnNeu1.Location = New System.Drawing.Point(112, 7)
        Me.btnNeu1.Name = "btnNeu1"
        Me.btnNeu1.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu1.TabIndex = 2
        Me.btnNeu1.Text = "&Neu"
        Me.btnNeu1.UseAppStyling = False
        Me.btnNeu1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtKommentar
        '
        Me.txtKommentar.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtKommentar.Location = New System.Drawing.Point(112, 65)
        Me.txtKommentar.MaxLength = 50
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(400, 19)
        Me.txtKommentar.TabIndex = 1
        '
        'txtAbteilungName
        '
        Me.txtAbteilungName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtAbteilungName.Location = New System.Drawing.Point(112, 41)
        Me.txtAbteilungName.MaxLength = 14
        Me.txtAbteilungName.Name = "txtAbteilungName"
        Me.txtAbteilungName.Size = New System.Drawing.Size(106, 19)
        Me.txtAbteilungName.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 20)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "Abteilung"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 20)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Kommentar"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLast1
        '
        Me.btnLast1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLast1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_ende
        Me.btnLast1.Location = New System.Drawing.Point(82, 6)
        Me.btnLast1.Name = "btnLast1"
        Me.btnLast1.Size = New System.Drawing.Size(25, 25)
        Me.btnLast1.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnLast1, "letzter Datensatz")
        '
        'btnFirst1
        '
        Me.btnFirst1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFirst1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_anfang
        Me.btnFirst1.Location = New System.Drawing.Point(4, 6)
        Me.btnFirst1.Name = "btnFirst1"
        Me.btnFirst1.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnFirst1, "erster Datensatz")
        '
        'btnPrev1
        '
        Me.btnPrev1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrev1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_zurueck
        Me.btnPrev1.Location = New System.Drawing.Point(30, 6)
        Me.btnPrev1.Name = "btnPrev1"
        Me.btnPrev1.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev1.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnPrev1, "vorheriger Datensatz")
        '
        'btnNext1
        '
        Me.btnNext1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_vor
        Me.btnNext1.Location = New System.Drawing.Point(56, 6)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(25, 25)
        Me.btnNext1.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnNext1, "nächster Datensatz")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 242)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(584, 22)
        Me.StatusStrip1.TabIndex = 4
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
        'frmAbteilungen
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(584, 264)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 300)
        Me.Name = "frmAbteilungen"
        Me.Text = "Abteilungen bearbeiten"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtSucheAbteilungName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.txtKommentar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAbteilungName, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblAbteilungen As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtSucheAbteilungName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKommentar As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtAbteilungName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
