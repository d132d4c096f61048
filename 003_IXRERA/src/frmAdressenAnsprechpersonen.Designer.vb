<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdressenAnsprechpersonen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdressenAnsprechpersonen))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton()
        Me.txtCodeSuche = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEMail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTel_direkt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTel_Natel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBriefanrede = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.txtCodeSuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel_direkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel_Natel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBriefanrede, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 492)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(714, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 301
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
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010ButtonSeriesMiddle
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(331, 10)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 4
        Me.btnQuit.Text = "&Schliessen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete
        '
        Me.btnDelete.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010ButtonSeriesMiddle
        Me.btnDelete.Location = New System.Drawing.Point(250, 10)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "&Löschen"
        Me.btnDelete.UseAppStyling = False
        Me.btnDelete.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnQuit2
        '
        Me.btnQuit2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnQuit2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010ButtonSeriesMiddle
        Me.btnQuit2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit2.Location = New System.Drawing.Point(193, 313)
        Me.btnQuit2.Name = "btnQuit2"
        Me.btnQuit2.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit2.TabIndex = 6
        Me.btnQuit2.Text = "&Abbrechen"
        Me.btnQuit2.UseAppStyling = False
        Me.btnQuit2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010ButtonSeriesMiddle
        Me.btnSpeichern.Location = New System.Drawing.Point(112, 313)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 5
        Me.btnSpeichern.Text = "&Neu"
        Me.btnSpeichern.UseAppStyling = False
        Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtCodeSuche
        '
        Me.txtCodeSuche.Location = New System.Drawing.Point(112, 12)
        Me.txtCodeSuche.Name = "txtCodeSuche"
        Me.txtCodeSuche.Size = New System.Drawing.Size(80, 21)
        Me.txtCodeSuche.TabIndex = 0
        '
        'txtCode
        '
        Me.txtCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCode.Location = New System.Drawing.Point(112, 342)
        Me.txtCode.MaxLength = 1
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(25, 21)
        Me.txtCode.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(8, 370)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 300
        Me.Label2.Text = "Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(8, 338)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 299
        Me.Label1.Text = "Code"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(198, 10)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 1
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(8, 10)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(56, 23)
        Me.lblCode.TabIndex = 298
        Me.lblCode.Text = "Code"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtName
        '
        Me.txtName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(112, 369)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(331, 21)
        Me.txtName.TabIndex = 8
        '
        'txtEMail
        '
        Me.txtEMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEMail.Location = New System.Drawing.Point(112, 450)
        Me.txtEMail.MaxLength = 100
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.Size = New System.Drawing.Size(595, 21)
        Me.txtEMail.TabIndex = 12
        '
        'txtTel_direkt
        '
        Me.txtTel_direkt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTel_direkt.Location = New System.Drawing.Point(112, 423)
        Me.txtTel_direkt.MaxLength = 20
        Me.txtTel_direkt.Name = "txtTel_direkt"
        Me.txtTel_direkt.Size = New System.Drawing.Size(136, 21)
        Me.txtTel_direkt.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(8, 451)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 305
        Me.Label3.Text = "E-Mail"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(8, 424)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.TabIndex = 306
        Me.Label4.Text = "Telefon direkt"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(254, 423)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 20)
        Me.Label5.TabIndex = 307
        Me.Label5.Text = "Natel"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTel_Natel
        '
        Me.txtTel_Natel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTel_Natel.Location = New System.Drawing.Point(307, 423)
        Me.txtTel_Natel.MaxLength = 20
        Me.txtTel_Natel.Name = "txtTel_Natel"
        Me.txtTel_Natel.Size = New System.Drawing.Size(136, 21)
        Me.txtTel_Natel.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(8, 397)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 20)
        Me.Label6.TabIndex = 311
        Me.Label6.Text = "Briefanrede"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBriefanrede
        '
        Me.txtBriefanrede.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtBriefanrede.Location = New System.Drawing.Point(112, 396)
        Me.txtBriefanrede.MaxLength = 50
        Me.txtBriefanrede.Name = "txtBriefanrede"
        Me.txtBriefanrede.Size = New System.Drawing.Size(331, 21)
        Me.txtBriefanrede.TabIndex = 9
        '
        'frmAdressenAnsprechpersonen
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(714, 514)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBriefanrede)
        Me.Controls.Add(Me.txtTel_Natel)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTel_direkt)
        Me.Controls.Add(Me.txtEMail)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnQuit2)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.txtCodeSuche)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnAlle)
        Me.Controls.Add(Me.lblCode)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(730, 550)
        Me.Name = "frmAdressenAnsprechpersonen"
        Me.Text = "Ansprechpersonen"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.txtCodeSuche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel_direkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel_Natel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBriefanrede, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtCodeSuche As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAlle As System.Windows.Forms.Button
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEMail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTel_direkt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTel_Natel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBriefanrede As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
