<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdressenWahl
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

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSuchschl As System.Windows.Forms.Label
    Friend WithEvents btnAlle As System.Windows.Forms.Button
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtSucheSuchschluessel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSuchePLZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtSucheOrt As Infragistics.Win.UltraWinEditors.UltraTextEditor

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdressenWahl))
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblSuchschl = New System.Windows.Forms.Label
        Me.btnAlle = New System.Windows.Forms.Button
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.txtSucheSuchschluessel = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSuchePLZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSucheOrt = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        CType(Me.txtSucheSuchschluessel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuchePLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSucheOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(549, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 20)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Ort"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(445, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 20)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "PLZ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSuchschl
        '
        Me.lblSuchschl.Location = New System.Drawing.Point(8, 8)
        Me.lblSuchschl.Name = "lblSuchschl"
        Me.lblSuchschl.Size = New System.Drawing.Size(77, 20)
        Me.lblSuchschl.TabIndex = 10
        Me.lblSuchschl.Text = "Suchschlüssel"
        Me.lblSuchschl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(717, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 3
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(829, 7)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 5
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnNeu.Location = New System.Drawing.Point(910, 7)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 6
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnOK.Location = New System.Drawing.Point(748, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtSucheSuchschluessel
        '
        Me.txtSucheSuchschluessel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheSuchschluessel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSucheSuchschluessel.Location = New System.Drawing.Point(91, 9)
        Me.txtSucheSuchschluessel.MaxLength = 50
        Me.txtSucheSuchschluessel.Name = "txtSucheSuchschluessel"
        Me.txtSucheSuchschluessel.Size = New System.Drawing.Size(320, 19)
        Me.txtSucheSuchschluessel.TabIndex = 0
        '
        'txtSuchePLZ
        '
        Me.txtSuchePLZ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSuchePLZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSuchePLZ.Location = New System.Drawing.Point(474, 9)
        Me.txtSuchePLZ.MaxLength = 50
        Me.txtSuchePLZ.Name = "txtSuchePLZ"
        Me.txtSuchePLZ.Size = New System.Drawing.Size(69, 19)
        Me.txtSuchePLZ.TabIndex = 1
        '
        'txtSucheOrt
        '
        Me.txtSucheOrt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSucheOrt.Location = New System.Drawing.Point(579, 9)
        Me.txtSucheOrt.MaxLength = 50
        Me.txtSucheOrt.Name = "txtSucheOrt"
        Me.txtSucheOrt.Size = New System.Drawing.Size(132, 19)
        Me.txtSucheOrt.TabIndex = 2
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 527)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1008, 22)
        Me.StatusStrip1.TabIndex = 285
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
        Me.ToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmAdressenWahl
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(1008, 549)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtSucheOrt)
        Me.Controls.Add(Me.txtSuchePLZ)
        Me.Controls.Add(Me.txtSucheSuchschluessel)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnAlle)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblSuchschl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1024, 580)
        Me.Name = "frmAdressenWahl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Adresse wählen"
        CType(Me.txtSucheSuchschluessel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuchePLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSucheOrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
