<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdressenWahlSQLSuchen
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

    Friend WithEvents btnAlle As System.Windows.Forms.Button
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents DsFunktionen1 As dsFunktionen
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtBezeichnung As Infragistics.Win.UltraWinEditors.UltraTextEditor
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdressenWahlSQLSuchen))
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.DsFunktionen1 = New IXRERA.dsFunktionen()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel3 = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtBezeichnung = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        CType(Me.DsFunktionen1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(400, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 1
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(10, 6)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(72, 23)
        Me.lblCode.TabIndex = 57
        Me.lblCode.Text = "Bezeichnung"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsFunktionen1
        '
        Me.DsFunktionen1.DataSetName = "dsFunktionen"
        Me.DsFunktionen1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsFunktionen1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnOK.Location = New System.Drawing.Point(430, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel3
        '
        Me.btnDel3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnDel3.Location = New System.Drawing.Point(511, 6)
        Me.btnDel3.Name = "btnDel3"
        Me.btnDel3.Size = New System.Drawing.Size(75, 23)
        Me.btnDel3.TabIndex = 3
        Me.btnDel3.Text = "&Löschen"
        Me.btnDel3.UseAppStyling = False
        Me.btnDel3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(592, 6)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 4
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 440)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(700, 22)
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
        'txtBezeichnung
        '
        Me.txtBezeichnung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBezeichnung.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBezeichnung.Location = New System.Drawing.Point(88, 10)
        Me.txtBezeichnung.MaxLength = 50
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.Size = New System.Drawing.Size(306, 19)
        Me.txtBezeichnung.TabIndex = 286
        '
        'frmAdressenWahlSQLSuchen
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(700, 462)
        Me.Controls.Add(Me.txtBezeichnung)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnDel3)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnAlle)
        Me.Controls.Add(Me.lblCode)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(700, 500)
        Me.Name = "frmAdressenWahlSQLSuchen"
        Me.Text = "Funktion wählen"
        CType(Me.DsFunktionen1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
